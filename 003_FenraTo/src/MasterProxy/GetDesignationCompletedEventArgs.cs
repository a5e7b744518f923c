/*
 * Completion arguments whose Result reads element 0 of the stored results array as a clsZipFile. A
 * null element yields null rather than throwing.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetDesignationCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public GetDesignationCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
