/*
 * Holds an asynchronous call's outcome. Result returns element 0 of the results array cast to
 * clsZipFile, and the base class supplies Error, Cancelled and UserState.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetBrokerageSharingBrowseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public GetBrokerageSharingBrowseCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
