/*
 * Completion arguments holding three positional values from one results array: a clsZipFile at
 * index 0, an int count at index 1 and a string list at index 2.
 */
using System;
using System.Collections.Generic;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetAnalystMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
         /// <summary>
         /// Unboxes index 1, so a null or non-int entry there throws instead of returning a default
         /// such as 0.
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

        public GetAnalystMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
