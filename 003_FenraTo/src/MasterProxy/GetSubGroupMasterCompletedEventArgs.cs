/*
 * Carries three positional values from an asynchronous call: a clsZipFile at index 0, an int count
 * at index 1 and a string list at index 2.
 */
using System;
using System.Collections.Generic;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetSubGroupMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// The count comes from its own slot at index 1. A null there throws NullReferenceException
        /// when unboxed.
        /// </summary>
        public int vCount
        {
            get
            {
                return ((int)(this.results[1]));
            }
        }
        public List<string> RoleButton
        {
            get
            {
                return ((List<string>)(this.results[2]));
            }
        }

        public GetSubGroupMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
