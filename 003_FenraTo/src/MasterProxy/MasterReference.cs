/*
 * Carries the values returned by completed asynchronous operations to their completion handlers,
 * with one AsyncCompletedEventArgs subclass per operation. Each constructor passes the error, the
 * cancellation flag and the user state to the base class and keeps the array of returned values as
 * given. Each read-only property casts one fixed position of that array to a declared type. The
 * code that fills the array and these classes must therefore agree on the order of values.
 * Position 0 always backs Result, which is either a Model.clsZipFile or a string; later positions
 * hold ints, a double, strings or a List<string>. Nothing is computed or checked here, so a
 * missing, null or wrongly typed element only fails when its property is read.
 */
namespace FenraTo.MasterProxy {
    /// <summary>
    /// Three-element layout: element 0 is a Model.clsZipFile, element 1 a boxed int and element 2 a
    /// List&lt;string&gt;. For example, { zip, 40, buttons } gives Result = zip, vCount = 40 and
    /// RoleButton = buttons.
    /// </summary>
    public class GetCommodityTurnOverViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Holds the caller's array by reference, not as a copy, so a later change the caller makes
        /// to an element shows up at the next property read.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// Only stores the array. Its length and element types are not checked, so a short or
        /// mistyped array is accepted and fails later, at the first property that touches the bad
        /// position.
        /// </summary>
        public GetCommodityTurnOverViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Explicit reference cast: a null element yields null and an element of another type
        /// throws InvalidCastException. A null array throws NullReferenceException and an empty one
        /// IndexOutOfRangeException before the cast runs.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Unboxing to int needs exactly a boxed Int32. A boxed long or short throws
        /// InvalidCastException even when the number would fit, and a null element throws
        /// NullReferenceException.
        /// </summary>
        public int vCount {
            get {
                return ((int)(this.results[1]));
            }
        }
        
        /// <summary>
        /// Returns the same List&lt;string&gt; instance that sits in the array, so a change made
        /// through it by one handler is seen by every other reader of this object. A null element
        /// yields null.
        /// </summary>
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Single-value layout: only element 0 is read, so an array of length one is enough and any
    /// extra elements are ignored.
    /// </summary>
    public class GetCommodityTurnOverBrowseCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        /// <summary>
        /// Error, cancelled and userState become the base class's Error, Cancelled and UserState.
        /// No rule here ties them to the contents of the array.
        /// </summary>
        public GetCommodityTurnOverBrowseCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Same single-value layout as the browse class above: element 0 is cast to Model.clsZipFile
    /// and nothing else is read.
    /// </summary>
    public class GetCommodityTurnOverExtraDetailCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCommodityTurnOverExtraDetailCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String-only layout. A null element gives null rather than an exception, and a non-string
    /// element such as a boxed int throws InvalidCastException instead of being turned into text.
    /// </summary>
    public class GetCommodityTurnOverUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCommodityTurnOverUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Same three-element layout as the turnover view class: Model.clsZipFile at 0, boxed int at 1,
    /// List&lt;string&gt; at 2. Reading RoleButton from a two-element array throws
    /// IndexOutOfRangeException even though Result and vCount read fine.
    /// </summary>
    public class GetCommoditySpecificViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCommoditySpecificViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// The count is returned as stored. Nothing here relates it to the contents of Result or to
        /// the size of RoleButton, so do not assume it equals either.
        /// </summary>
        public int vCount {
            get {
                return ((int)(this.results[1]));
            }
        }
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// One-element layout: element 0 only, cast to Model.clsZipFile.
    /// </summary>
    public class GetCommoditySpecificBrowseCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCommoditySpecificBrowseCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Reads position 0 alone. Positions beyond it are never touched, so their types do not matter
    /// to this class.
    /// </summary>
    public class GetCommoditySpecificExtraDetailCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCommoditySpecificExtraDetailCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0, read by a plain cast. An empty string and null are both
    /// returned unchanged, as stored.
    /// </summary>
    public class GetCommoditySpecificUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCommoditySpecificUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// One-element layout again, with Model.clsZipFile at position 0. A null element comes back as
    /// null, not as an error.
    /// </summary>
    public class GetLiqLetterExtraDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetLiqLetterExtraDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Single Model.clsZipFile at position 0; the constructor accepts any array without a length
    /// check.
    /// </summary>
    public class GetCodeChangeConstraintsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCodeChangeConstraintsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0. A boxed value of another type there throws InvalidCastException
    /// when Result is read.
    /// </summary>
    public class GetCodeChangeUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCodeChangeUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Two-element layout with no role list: Model.clsZipFile at 0 and a boxed int at 1. An array
    /// such as { zip, 7 } makes both properties readable.
    /// </summary>
    public class GetScripChgsExceptionCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetScripChgsExceptionCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// vCount reads position 1 here just as in the three-element classes, so vCount sits at the
        /// same index in both layouts. Only the presence of RoleButton differs.
        /// </summary>
        public int vCount {
            get {
                return ((int)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Single-value layout: Model.clsZipFile at position 0 and nothing else.
    /// </summary>
    public class SearchScripChgsExceptionCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SearchScripChgsExceptionCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at 0. A null array throws NullReferenceException on the first read, not in the
    /// constructor.
    /// </summary>
    public class GetScripChgsExceptionUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetScripChgsExceptionUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Two-element layout, as in the exception list class: Model.clsZipFile at 0 and a boxed int at
    /// 1.
    /// </summary>
    public class GetPostingAccountCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetPostingAccountCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Needs an exact boxed Int32 at position 1. A one-element array throws
        /// IndexOutOfRangeException here while Result still works.
        /// </summary>
        public int vCount {
            get {
                return ((int)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Two-element layout whose second value is a string: element 0 is a Model.clsZipFile and
    /// element 1 is read by vCBDetail.
    /// </summary>
    public class GetPostingAccountDetailCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetPostingAccountDetailCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// vCBDetail is cast, not converted: a null element returns null and a non-string element
        /// throws InvalidCastException.
        /// </summary>
        public string vCBDetail {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// String result at position 0, with no other positions read.
    /// </summary>
    public class GetPostAccountDtlUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetPostAccountDtlUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// RoleButton sits at position 1 here, not 2 as in the view classes, because no count comes
    /// before it. The layout is { zip, buttons }.
    /// </summary>
    public class getSpecialBrokOtherDtlsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getSpecialBrokOtherDtlsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                // Casts position 1 to List<string>. An array or another collection type in that
                // slot throws InvalidCastException even if it holds strings.
                return ((global::System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// One-element layout: Model.clsZipFile at position 0.
    /// </summary>
    public class GetSpecialTermsBrokDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetSpecialTermsBrokDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0, returned exactly as stored.
    /// </summary>
    public class GetSpecialTermCondBrokerageUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetSpecialTermCondBrokerageUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Three-element layout with two ints: element 1 backs vCount and element 2 backs SearchRecNo.
    /// For { zip, 120, 15 }, vCount is 120 and SearchRecNo is 15.
    /// </summary>
    public class GetDealerMasterViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDealerMasterViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
        /// Like vCount, this needs an exact boxed int, here at position 2. A missing third element
        /// throws IndexOutOfRangeException only when this property is read.
        /// </summary>
        public int SearchRecNo {
            get {
                return ((int)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Two-element layout { zip, buttons }: RoleButton at position 1, as in the other details
    /// classes.
    /// </summary>
    public class GetDealerMasterDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDealerMasterDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Single Model.clsZipFile at position 0. Any extra elements are ignored.
    /// </summary>
    public class SearchDealerMasterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SearchDealerMasterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0.
    /// </summary>
    public class GetDealerMasterUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDealerMasterUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Two-element layout: Model.clsZipFile at 0 and boxed int at 1. There is no SearchRecNo,
    /// unlike the dealer view class.
    /// </summary>
    public class GetBranchMasterViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetBranchMasterViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Position 1 is unboxed as int. A boxed decimal or double there throws rather than being
        /// rounded.
        /// </summary>
        public int vCount {
            get {
                return ((int)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Two-element layout with RoleButton at position 1, matching the dealer details class.
    /// </summary>
    public class GetBranchMasterDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetBranchMasterDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// String result at position 0.
    /// </summary>
    public class GetBranchMasterUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetBranchMasterUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Single Model.clsZipFile at position 0. A null element is returned as null.
    /// </summary>
    public class GetSetupBankUniqueNoCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetSetupBankUniqueNoCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Four-element layout: Model.clsZipFile, int, string, int, read by Result, vCount, CsvFileName
    /// and SearchRecNo in that order. For { zip, 300, name, 2 }, SearchRecNo is 2.
    /// </summary>
    public class GetSetupAccountsMasterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetSetupAccountsMasterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
        /// CsvFileName sits between the two ints, so adding or removing a value before it in the
        /// returned array also shifts SearchRecNo.
        /// </summary>
        public string CsvFileName {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        /// <summary>
        /// Position 3 must hold a boxed int. With a three-element array, every other property still
        /// works and only this one throws IndexOutOfRangeException.
        /// </summary>
        public int SearchRecNo {
            get {
                return ((int)(this.results[3]));
            }
        }
    }
    
    /// <summary>
    /// Two-element layout whose second value is a string: element 1 backs p_OutputType.
    /// </summary>
    public class GetDosSetupAccountsMasterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDosSetupAccountsMasterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Returned as stored, by a plain cast. It is not checked against any set of allowed
        /// values.
        /// </summary>
        public string p_OutputType {
            get {
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Two-element layout { zip, buttons }, with the List&lt;string&gt; at position 1.
    /// </summary>
    public class GetSetupAccountsDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetSetupAccountsDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Single Model.clsZipFile at position 0.
    /// </summary>
    public class SearchSetupAccountMasterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SearchSetupAccountMasterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0. A non-string element throws InvalidCastException on read.
    /// </summary>
    public class GetSetupAccountMasterUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetSetupAccountMasterUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Same three-element layout as the dealer view class: Model.clsZipFile at 0, vCount at 1,
    /// SearchRecNo at 2.
    /// </summary>
    public class GetCashCompanyMasterViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCashCompanyMasterViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
        /// The third element is unboxed as int. If the values at 1 and 2 are swapped, both
        /// properties return the wrong number without any error, because both have the same type.
        /// </summary>
        public int SearchRecNo {
            get {
                return ((int)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Two-element layout with RoleButton at position 1.
    /// </summary>
    public class GetCashCompanyMasterDetailsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCashCompanyMasterDetailsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Two-element layout with p_OutputType as a string at position 1, as in the accounts output
    /// class.
    /// </summary>
    public class GetDosCashCompanyMasterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDosCashCompanyMasterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
    /// Single Model.clsZipFile at position 0.
    /// </summary>
    public class SearchCashCompanyMasterCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public SearchCashCompanyMasterCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0.
    /// </summary>
    public class GetCashCompanyMasterUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCashCompanyMasterUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Four-element layout with a double: Model.clsZipFile at 0, int at 1, double at 2 and
    /// List&lt;string&gt; at 3.
    /// </summary>
    public class GetNormalBrokerageViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetNormalBrokerageViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
        /// Unboxing to double works only for a boxed Double. A boxed int or decimal in this slot
        /// throws InvalidCastException even though the number would convert. NaN and infinity pass
        /// through unchanged.
        /// </summary>
        public double vMaxBrok {
            get {
                return ((double)(this.results[2]));
            }
        }
        
        /// <summary>
        /// RoleButton is at position 3 in this layout, one further than in the three-element view
        /// classes, because vMaxBrok comes before it.
        /// </summary>
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[3]));
            }
        }
    }
    
    /// <summary>
    /// String result at position 0.
    /// </summary>
    public class GetNormalBrokerageUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetNormalBrokerageUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Single Model.clsZipFile at position 0.
    /// </summary>
    public class GetNormalBrokerageBrowseCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetNormalBrokerageBrowseCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Two-element layout: Model.clsZipFile at 0 and p_OutputType string at 1.
    /// </summary>
    public class GetDosNormalBrokerageCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDosNormalBrokerageCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
    /// Same four-element layout as the normal brokerage view class: Model.clsZipFile, int, double,
    /// List&lt;string&gt;.
    /// </summary>
    public class GetDeliveryBrokerageViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDeliveryBrokerageViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
        /// Needs a boxed Double at position 2. For { zip, 10, 2.5, buttons }, vMaxBrok is 2.5 and
        /// RoleButton is the list at position 3.
        /// </summary>
        public double vMaxBrok {
            get {
                return ((double)(this.results[2]));
            }
        }
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[3]));
            }
        }
    }
    
    /// <summary>
    /// Single Model.clsZipFile at position 0.
    /// </summary>
    public class GetDeliveryBrokerageBrowseCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDeliveryBrokerageBrowseCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0.
    /// </summary>
    public class GetDeliveryBrokerageUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDeliveryBrokerageUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Two-element layout: Model.clsZipFile at 0 and p_OutputType string at 1.
    /// </summary>
    public class GetDosDeliveryBrokerageCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDosDeliveryBrokerageCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
    /// Three-element layout with no double: Model.clsZipFile at 0, int at 1, List&lt;string&gt; at
    /// 2. RoleButton here is at 2, not 3 as in the normal and delivery view classes.
    /// </summary>
    public class GetTerminalBrokerageViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetTerminalBrokerageViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Single Model.clsZipFile at position 0.
    /// </summary>
    public class GetTerminalBrokerageBrowseCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetTerminalBrokerageBrowseCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0.
    /// </summary>
    public class GetTerminalBrokerageUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetTerminalBrokerageUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Two-element layout with p_OutputType string at position 1.
    /// </summary>
    public class GetDosTerminalBrokerageCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDosTerminalBrokerageCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
    /// Two-element layout { zip, buttons } with RoleButton at position 1.
    /// </summary>
    public class getBSETranBasicDtlsCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getBSETranBasicDtlsCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Single Model.clsZipFile at position 0.
    /// </summary>
    public class getBSETranBasicDtlsBrowseCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getBSETranBasicDtlsBrowseCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Three-element layout: Model.clsZipFile at 0, int at 1, List&lt;string&gt; at 2. It differs
    /// from the basic details class above, where the list is at 1.
    /// </summary>
    public class getBSETranBasicDtlsViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getBSETranBasicDtlsViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// String result at position 0, read by a plain cast.
    /// </summary>
    public class getBSETranBasicDtlsCrudCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public getBSETranBasicDtlsCrudCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Three-element layout: Model.clsZipFile, int and List&lt;string&gt; at positions 0, 1 and 2.
    /// </summary>
    public class GetOptionWriterBrokerageViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetOptionWriterBrokerageViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Single Model.clsZipFile at position 0.
    /// </summary>
    public class GetOptionWriterBrokerageBrowseCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetOptionWriterBrokerageBrowseCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0.
    /// </summary>
    public class GetOptionWriterBrokerageUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetOptionWriterBrokerageUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Two-element layout: Model.clsZipFile at 0 and p_OutputType string at 1.
    /// </summary>
    public class GetDosOptionWriterBrokerageCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDosOptionWriterBrokerageCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
    /// Three-element layout like the terminal view class: Model.clsZipFile at 0, vCount at 1,
    /// RoleButton at 2.
    /// </summary>
    public class GetCarryForwardBrokerageViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCarryForwardBrokerageViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Single Model.clsZipFile at position 0.
    /// </summary>
    public class GetCarryForwardBrokerageBrowseCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCarryForwardBrokerageBrowseCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0. A null element gives null.
    /// </summary>
    public class GetCarryForwardBrokerageUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetCarryForwardBrokerageUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// Two-element layout with p_OutputType string at position 1.
    /// </summary>
    public class GetDosCarryForwardBrokerageCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetDosCarryForwardBrokerageCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
    /// Three-element layout: Model.clsZipFile at 0, an exact boxed int at 1 and a
    /// List&lt;string&gt; at 2.
    /// </summary>
    public class GetTurnoverBrokerageViewCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetTurnoverBrokerageViewCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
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
        
        public global::System.Collections.Generic.List<string> RoleButton {
            get {
                return ((global::System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }
    
    /// <summary>
    /// Single Model.clsZipFile at position 0, with no count or role list.
    /// </summary>
    public class GetTurnOverBrokerageBrowseCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetTurnOverBrokerageBrowseCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
    /// String result at position 0. Each read casts the stored element again, and no value is
    /// cached.
    /// </summary>
    public class GetTurnOverBrokerageUpdateCompletedEventArgs : global::System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public GetTurnOverBrokerageUpdateCompletedEventArgs(object[] results, global::System.Exception error, bool cancelled, object userState) : 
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
