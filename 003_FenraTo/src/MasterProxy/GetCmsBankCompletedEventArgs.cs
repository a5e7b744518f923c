/*
 * Exposes three positional results of an asynchronous call: a clsZipFile at index 0, an int at
 * index 1 and a list of strings at index 2.
 */
using System;
using System.Collections.Generic;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetCmsBankCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public int vCount
        {
            get
            {
                return ((int)(this.results[1]));
            }
        }
        /// <summary>
        /// Reads index 2. An array with fewer than three elements makes this getter throw
        /// IndexOutOfRangeException, even when the other two getters succeed.
        /// </summary>
        public List<string> RoleButton
        {
            get
            {
                return ((List<string>)(this.results[2]));
            }
        }

        public GetCmsBankCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
