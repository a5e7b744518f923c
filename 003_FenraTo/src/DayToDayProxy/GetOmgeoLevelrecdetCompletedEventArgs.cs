/*
 * Reports an asynchronous call's completion: AsyncCompletedEventArgs keeps error, cancelled flag
 * and user state, while the stored results array supplies Result.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class GetOmgeoLevelrecdetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                // A null at slot 0 comes back as null.
                return ((clsZipFile)(this.results[0]));
            }
        }
        public GetOmgeoLevelrecdetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
