/*
 * Wraps the outputs of completed asynchronous operations in AsyncCompletedEventArgs subclasses,
 * each keeping the private object array it was given and casting fixed slots of it on every
 * property read. Result always comes from slot 0, as a clsZipFile, a string or a bool, and two
 * types also read an int vCount from slot 1. Value-typed slots are unboxed, so they throw on null,
 * or on a boxed value of another type, rather than returning a default.
 */
namespace FenraTo.iTradeProxy {
    using System;

    /// <summary>
    /// Two-slot layout: clsZipFile Result at slot 0 and int vCount at slot 1.
    /// </summary>
    public class GetClScriptAddMarginCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Assigned once by the constructor and read by both getters; the array is not copied.
        /// </summary>
        private object[] results;
        
        public GetClScriptAddMarginCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
                // Unboxes slot 1: a boxed int 12 returns 12, but a boxed long 12 or the string
                // "12" throws InvalidCastException, and null throws NullReferenceException.
                return ((int)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Only slot 0 here; unlike GetClScriptAddMarginCompletedEventArgs there is no vCount.
    /// </summary>
    public class GetClScriptAddMarginGridCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetClScriptAddMarginGridCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Same clsZipFile-plus-int layout as GetClScriptAddMarginCompletedEventArgs, so a two-element
    /// array is needed for vCount.
    /// </summary>
    public class GetClientScriptMarginSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetClientScriptMarginSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    }
    
    /// <summary>
    /// Exposes one clsZipFile from slot 0.
    /// </summary>
    public class GetEquateInstrumentIDCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        /// <summary>
        /// Stores the array and hands the remaining arguments to the base without inspecting them.
        /// </summary>
        public GetEquateInstrumentIDCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Result is a string from slot 0; a null slot is returned as null.
    /// </summary>
    public class getclScAddiMarginSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getclScAddiMarginSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Result is a bool unboxed from slot 0.
    /// </summary>
    public class getclientTermCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getclientTermCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public bool Result {
            get {
                // Unboxing to bool: a boxed true or false is returned as is, a null slot throws
                // NullReferenceException rather than giving false, and a string such as "true"
                // throws InvalidCastException.
                return ((bool)(this.results[0]));
            }
        }
    }
    
    /// <summary>
    /// String result from slot 0, the same shape as getclScAddiMarginSaveCompletedEventArgs.
    /// </summary>
    public class InsertEquateSpanfiledetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public InsertEquateSpanfiledetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Single clsZipFile at slot 0; InsertJobDetails, GetFinishJobDetails, getOnlineOfflineData and
    /// getjobs below share this layout.
    /// </summary>
    public class getScheduledJobLogCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getScheduledJobLogCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class InsertJobDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public InsertJobDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Unlike InsertEquateSpanfiledetailsCompletedEventArgs, whose Result is a string, this
        /// Result is a clsZipFile; a string in slot 0 throws InvalidCastException.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class GetFinishJobDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public GetFinishJobDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getOnlineOfflineDataCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getOnlineOfflineDataCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getjobsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getjobsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// Like every getter here, this re-reads and re-casts slot 0 on each access and caches
        /// nothing.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
}
