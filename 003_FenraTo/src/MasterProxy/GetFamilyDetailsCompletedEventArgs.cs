/*
 * Carries three positional results: a clsZipFile at index 0, an int count at index 1 and a
 * List<string> at index 2, all read from one stored array.
 */
using System;
using System.Collections.Generic;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetFamilyDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Unboxes index 1 on every read. A null there throws NullReferenceException, and a value
        /// of another numeric type throws InvalidCastException.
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

        public GetFamilyDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
