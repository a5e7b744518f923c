/*
 * Carries one asynchronous call's outcome as three positional values: a clsZipFile at index 0, an
 * int at index 1 and a string list at index 2.
 */
using System;
using System.Collections.Generic;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetCourierMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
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
        /// Returns the list object stored at index 2, not a copy. The getter gives null when that
        /// slot is null.
        /// </summary>
        public List<string> RoleButton
        {
            get
            {
                return ((List<string>)(this.results[2]));
            }
        }

        public GetCourierMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
