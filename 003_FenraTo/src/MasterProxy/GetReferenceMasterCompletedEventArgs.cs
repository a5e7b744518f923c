/*
 * Carries three positional results of an asynchronous call: a clsZipFile at index 0, an int count
 * at index 1 and a string list at index 2.
 */
using System;
using System.Collections.Generic;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetReferenceMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Index 1 must hold a boxed int. A null or differently typed entry makes this getter throw
        /// instead of returning a default.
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

        public GetReferenceMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
