/*
 * Wraps the outputs of completed asynchronous operations in AsyncCompletedEventArgs subclasses.
 * Each type stores one private object array and casts fixed slots of it on every property read.
 * Every type exposes a clsZipFile from slot 0 as Result. getSettlementmasterCompletedEventArgs
 * reads six slots, mixing strings and a list of strings, and derivativescontractCompletedEventArgs
 * adds a string in slot 1; the rest read slot 0 only.
 */
namespace FenraTo.MainReportProxy {
    using System;

    /// <summary>
    /// Six-slot layout: clsZipFile at 0, four strings at 1 to 4 (PreTrdDate, PreBankDate,
    /// PreTrd2Date, DateSetting) and a List&lt;string&gt; at 5, so the array must have six elements
    /// for RoleButton to be readable.
    /// </summary>
    public class getSettlementmasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        /// <summary>
        /// Held by reference; each of the six getters indexes this same array, so the order of
        /// values in it decides what every property returns.
        /// </summary>
        private object[] results;
        
        /// <summary>
        /// Keeps results and passes error, cancelled and userState to the base; no element count or
        /// type is checked here.
        /// </summary>
        public getSettlementmasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string PreTrdDate {
            get {
                // For an array { zip, "A", "B", "C", "D", roles }, PreTrdDate returns "A",
                // PreBankDate "B", PreTrd2Date "C" and DateSetting "D".
                return ((string)(this.results[1]));
            }
        }
        
        public string PreBankDate {
            get {
                return ((string)(this.results[2]));
            }
        }
        
        /// <summary>
        /// PreTrd2Date is slot 3, after PreBankDate at 2, so the declaration order of the
        /// properties matches slot order.
        /// </summary>
        public string PreTrd2Date {
            get {
                return ((string)(this.results[3]));
            }
        }
        
        public string DateSetting {
            get {
                // These string casts do not parse or format anything: whatever string sits in the
                // slot is returned as is, and null stays null.
                return ((string)(this.results[4]));
            }
        }
        
        /// <summary>
        /// Reads slot 5; with five elements the string getters still work but this throws
        /// IndexOutOfRangeException.
        /// </summary>
        public System.Collections.Generic.List<string> RoleButton {
            get {
                // Returns the stored List<string> itself, so a handler that adds or removes
                // entries changes what later reads of RoleButton see.
                return ((System.Collections.Generic.List<string>)(this.results[5]));
            }
        }
    }
    
    /// <summary>
    /// Single clsZipFile at slot 0; unlike getSettlementmasterCompletedEventArgs it carries none of
    /// the string or list slots.
    /// </summary>
    public class getSettlementmasterwithtwodatesCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getSettlementmasterwithtwodatesCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Same slot-0-only shape as getSettlementmasterwithtwodatesCompletedEventArgs.
    /// </summary>
    public class getOtherFirmSettlementmasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getOtherFirmSettlementmasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// This type and ContdigitalclifilterCompletedEventArgs below share the single slot-0
    /// clsZipFile layout.
    /// </summary>
    public class ContclifilterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ContclifilterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class ContdigitalclifilterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public ContdigitalclifilterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Two-slot layout: clsZipFile Result at 0 and a string vXmlFileName at 1.
    /// </summary>
    public class derivativescontractCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public derivativescontractCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public string vXmlFileName {
            get {
                // A one-element array leaves Result readable but makes this throw
                // IndexOutOfRangeException; a clsZipFile in slot 1 throws InvalidCastException.
                return ((string)(this.results[1]));
            }
        }
    }
    
    /// <summary>
    /// Single clsZipFile result from slot 0; all the remaining types in this namespace share this
    /// shape.
    /// </summary>
    public class getTrialBalanceDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getTrialBalanceDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        /// <summary>
        /// A null slot 0 returns null; a string or list there throws InvalidCastException on read.
        /// </summary>
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getFinancialsummaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFinancialsummaryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getFinforSummaryCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getFinforSummaryCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getcurrentandfuturedrcrCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getcurrentandfuturedrcrCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getExchangewisedrcrCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExchangewisedrcrCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Read exactly like getExchangewisedrcrCompletedEventArgs: the two types differ only in name,
    /// so one cannot stand in for the other at compile time even though both read slot 0 the same
    /// way.
    /// </summary>
    public class getExchangewisedrcrDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getExchangewisedrcrDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getMultiFirmTrialCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getMultiFirmTrialCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
    }
    
    public class getDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
    /// Last of the slot-0 clsZipFile types; as with the others, the object is built without checks
    /// and fails, if at all, on reading Result.
    /// </summary>
    public class getMultiTrialDosFileCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        
        private object[] results;
        
        public getMultiTrialDosFileCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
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
