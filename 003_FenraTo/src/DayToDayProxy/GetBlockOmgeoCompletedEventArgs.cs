/*
 * Holds an asynchronous call's outcome: the base keeps error, cancelled flag and user state, and
 * three getters cast slots of the stored results array, slots 0 and 2 to clsZipFile and slot 1 to
 * string.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class GetBlockOmgeoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public string tcBlockOmgeo {
            get {
                return ((string)(this.results[1]));
            }
        }
        public clsZipFile vFileDetail {
            get {
                return ((clsZipFile)(this.results[2]));
            }
        }
        public GetBlockOmgeoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // No copy is made, so the getters see the caller's array.
            this.results = results;
        }
    }
}
