/*
 * Splits one results array into three typed values: a clsZipFile at index 0, an int at index 1 and
 * a List<string> at index 2.
 */
using System;
using System.Collections.Generic;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetQueryFIIConfMasterViewCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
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
        /// Returns the list stored at index 2 itself, so callers share it with this object. The
        /// getter yields null when the slot is null.
        /// </summary>
        public List<string> RoleButton
        {
            get
            {
                return ((List<string>)(this.results[2]));
            }
        }

        public GetQueryFIIConfMasterViewCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
