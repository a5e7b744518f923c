/*
 * Completion arguments whose Result returns element 0 of the stored results array as a clsZipFile.
 * Completion state lives in the base class.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class getSubGroupMasterSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public getSubGroupMasterSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
