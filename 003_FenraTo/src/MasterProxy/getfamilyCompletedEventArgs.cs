/*
 * Wraps an asynchronous call's outcome. Result casts element 0 of the results array to clsZipFile
 * on each read.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class getfamilyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public getfamilyCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
