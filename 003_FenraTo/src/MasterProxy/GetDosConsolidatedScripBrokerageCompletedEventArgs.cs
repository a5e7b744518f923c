/*
 * Wraps the results array of an asynchronous call: Result casts element 0 to clsZipFile and
 * p_OutputType casts element 1 to string.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetDosConsolidatedScripBrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Needs at least two elements in the array. A null entry at index 1 gives null, and a
        /// missing slot throws IndexOutOfRangeException.
        /// </summary>
        public string p_OutputType
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public GetDosConsolidatedScripBrokerageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
