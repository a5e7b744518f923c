/*
 * Completion arguments holding a clsZipFile at index 0 and a string at index 1 of one results
 * array. Each is cast when it is read.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetDosClientScripBrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// The string at index 1 is independent of Result. A non-string value in that slot throws
        /// InvalidCastException on read.
        /// </summary>
        public string p_OutputType
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public GetDosClientScripBrokerageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
