/*
 * Completion arguments exposing two positional values: a clsZipFile from index 0 and a string from
 * index 1 of the results array given to the constructor.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetDosTurnOverBrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Casts index 1 to string on each read. The array is held by reference, so later changes
        /// to it show up here.
        /// </summary>
        public string p_OutputType
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public GetDosTurnOverBrokerageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
