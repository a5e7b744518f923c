/*
 * Typed completion results for asynchronous calls. Each class derives from
 * AsyncCompletedEventArgs, which receives the error, cancellation flag and user state. The class
 * also takes a raw object array and exposes its slots as read-only typed properties. Each property
 * reads one fixed index and casts it, so whoever builds the array must put the values in exactly
 * that order.
 */
using System;
using System.ComponentModel;
using System.Xml.Serialization;
using Model;
namespace FenraTo.UtilityServiceProxy {
    public class getLockDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        /// <summary>
        /// Stores the reference passed to the constructor without copying it, so later changes to
        /// that array are seen by the getters.
        /// </summary>
        private object[] results;        
     
        public Model.clsZipFile Result {
            get {
                // This is a direct cast. A null slot returns null, a value of another type throws
                // InvalidCastException, and an empty or null array throws on access. Error and
                // Cancelled are not checked here, so test them before reading Result.
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getLockDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    public class updateLockUnlockCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;        
      
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        
        public updateLockUnlockCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    public class getMemberShipCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;        
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Reads slot 1, so the array needs at least two elements; with only one, Result still
        /// works but this getter throws IndexOutOfRangeException.
        /// </summary>
        public string p_Error {
            get {
                return ((string)(this.results[1]));
            }
        }
        
        public getMemberShipCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    public class getPortfolioProductCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;        
       
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public getPortfolioProductCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }


    public class getPortfolioexportCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;        
      
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        /// <summary>
        /// Slot 1 is read as a second clsZipFile, separate from Result in slot 0.
        /// </summary>
        public Model.clsZipFile _FileExport {
            get {
                return ((Model.clsZipFile)(this.results[1]));
            }
        }
        
        public getPortfolioexportCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
