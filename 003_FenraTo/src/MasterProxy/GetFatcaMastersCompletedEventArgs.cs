/*
 * Completion arguments exposing element 0 of the results array as a clsZipFile through Result,
 * with the other completion details kept by the base class.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetFatcaMastersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public GetFatcaMastersCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
