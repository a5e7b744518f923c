/*
 * Completion arguments exposing element 0 of the stored results array as a clsZipFile through
 * Result. The error, cancel flag and user state go to the base class.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetClientScripBrokerageBrowseCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public GetClientScripBrokerageBrowseCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
