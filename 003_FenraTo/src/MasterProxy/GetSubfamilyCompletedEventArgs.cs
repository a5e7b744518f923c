/*
 * Completion arguments exposing element 0 of the results array as a clsZipFile through Result. The
 * other completion details stay in the base class.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetSubfamilyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public GetSubfamilyCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
