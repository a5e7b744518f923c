/*
 * Carries an asynchronous call's outcome. Result reads element 0 of the results array as a string,
 * and a null entry there gives null.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetClientScripBrokerageUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public GetClientScripBrokerageUpdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }


    }
}
