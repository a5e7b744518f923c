/*
 * Exposes element 0 of the results array as a clsZipFile through Result. A non-clsZipFile element
 * throws InvalidCastException when read.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SearchClientScripBrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public SearchClientScripBrokerageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
