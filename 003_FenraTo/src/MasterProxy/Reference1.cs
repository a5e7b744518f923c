/*
 * Supplies typed completion arguments for a further set of asynchronous master calls, each storing
 * the result array and forwarding error, cancellation and userState to AsyncCompletedEventArgs.
 * Several types here read more than one position. GetDetail, getTerm and insertfilefetch add a
 * RoleButton List<string> at slot 1, getContentBranchFamily adds an int Count at slot 1, and
 * getrmscatlookup reads RoleButton as string[] at slot 1. GetStateAccDetails puts an int count at
 * slot 1 and RoleButton at slot 2. RoleButton's position and type therefore vary by class, and
 * each property must match the order in which values were placed in the array.
 */
namespace FenraTo.MasterProxy {
    using System.ComponentModel;
    using System;
    using System.ServiceModel;
    
    
    /// <summary>
    /// An insert completion that carries only a string at slot 0.
    /// </summary>
    public class InsertHSNDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public InsertHSNDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two slots: the clsZipFile at 0 and a RoleButton list at 1. The array needs at least two
    /// elements before RoleButton can be read.
    /// </summary>
    public class GetDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
                // Cast to List<string>: a null slot yields null, and a string[] there, which is
                // the type getrmscatlookup reads, throws InvalidCastException.
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }

    public class SetSpanshortperCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public SetSpanshortperCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class ChargecodedetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public ChargecodedetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Same two-slot shape as GetDetailCompletedEventArgs; setTermCompletedEventArgs below is the
    /// counterpart that returns a string.
    /// </summary>
    public class getTermCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getTermCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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

    public class setTermCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public setTermCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// The read side returns a clsZipFile, while UpdateUserdefinedrecCompletedEventArgs below
    /// returns a string.
    /// </summary>
    public class getUserdefinedModirecCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getUserdefinedModirecCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class UpdateUserdefinedrecCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public UpdateUserdefinedrecCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class getMFscripexchangeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getMFscripexchangeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Despite sharing the insertfile stem, insertfiledirect returns only a string, while
    /// insertfilefetch returns a zip plus a RoleButton list.
    /// </summary>
    public class insertfiledirectCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public insertfiledirectCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class insertfilefetchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public insertfilefetchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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

    public class GetStateGstAccDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetStateGstAccDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class SaveStateGstAccCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public SaveStateGstAccCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Three slots: a clsZipFile at 0, an int count at 1 and RoleButton at 2. This order differs
    /// from GetDetail, where RoleButton sits at 1.
    /// </summary>
    public class GetStateAccDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public GetStateAccDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public int count {
            get {
                // Unboxes slot 1 as int, so the value must be a boxed int: null throws
                // NullReferenceException and a boxed long throws InvalidCastException. Example:
                // results = { zip, 3, list } gives count 3.
                return ((int)(this.results[1]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                // Reading slot 2 requires a three-element array. With results = { zip, 3 } this
                // throws IndexOutOfRangeException even though Result and count read fine.
                return ((System.Collections.Generic.List<string>)(this.results[2]));
            }
        }
    }

    /// <summary>
    /// getUnMarkPledgeStock and SaveUnMarkPledgeStock form a pair: a zip payload on the read, a
    /// string on the save.
    /// </summary>
    public class getUnMarkPledgeStockCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getUnMarkPledgeStockCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class SaveUnMarkPledgeStockCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public SaveUnMarkPledgeStockCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Matches the first two slots of GetStateAccDetails, but the int property is named Count with
    /// a capital C and there is no RoleButton.
    /// </summary>
    public class getContentBranchFamilyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getContentBranchFamilyCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public int Count {
            get {
                return ((int)(this.results[1]));
            }
        }
    }

    public class getrmscatlookupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getrmscatlookupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Here RoleButton is a string[] rather than the List&lt;string&gt; used by the other
        /// RoleButton properties, so code shared across both must convert one form to the other.
        /// </summary>
        public string[] RoleButton {
            get {
                // The array is returned as stored, not copied, so writes to its elements are seen
                // by later reads.
                return ((string[])(this.results[1]));
            }
        }
    }

    public class setrmscatlookupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public setrmscatlookupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Unlike getrmscatlookupCompletedEventArgs, this type reads only slot 0 and has no RoleButton.
    /// </summary>
    public class getrmschildcatCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getrmschildcatCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class setrmschildcatCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public setrmschildcatCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// submodifyPledge returns a clsZipFile, while SaveModifyPledgeeCode below returns a string.
    /// </summary>
    public class submodifyPledgeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public submodifyPledgeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }

    public class SaveModifyPledgeeCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public SaveModifyPledgeeCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// The duplicate check is reported as a string at slot 0 rather than a bool; any yes/no meaning
    /// sits in the text.
    /// </summary>
    public class CheckDuplicateValueCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public CheckDuplicateValueCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// VerifyPANNo and IgnorePanVerification each report only a string at slot 0.
    /// </summary>
    public class VerifyPANNoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public VerifyPANNoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
    }

    public class IgnorePanVerificationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public IgnorePanVerificationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
