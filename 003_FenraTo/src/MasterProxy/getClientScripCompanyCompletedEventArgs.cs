/*
 * Holds an asynchronous call's outcome. Result casts element 0 of the stored results array to
 * clsZipFile, and a null element gives null.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class getClientScripCompanyCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public getClientScripCompanyCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
