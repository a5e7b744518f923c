/*
 * Completion arguments exposing element 0 of the results array as a clsZipFile through Result.
 * Reading it throws if the array is empty.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class getMastersCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public getMastersCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
