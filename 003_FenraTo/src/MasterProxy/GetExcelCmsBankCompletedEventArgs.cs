/*
 * Exposes a clsZipFile at index 0 and a list of strings at index 1 of a two-slot results array
 * from an asynchronous call.
 */
using System;
using System.Collections.Generic;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetExcelCmsBankCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Here the string list sits at index 1, directly after the clsZipFile, not at index 2 as
        /// in the three-slot classes.
        /// </summary>
        public List<string> RoleButton
        {
            get
            {
                return ((List<string>)(this.results[1]));
            }
        }

        public GetExcelCmsBankCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
