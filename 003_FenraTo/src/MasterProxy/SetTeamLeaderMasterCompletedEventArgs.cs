/*
 * Exposes Result from index 0 and gMessage from index 1 of one results array, both cast to string
 * each time they are read.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SetTeamLeaderMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Independent of Result. A non-string value in the second slot throws InvalidCastException
        /// from this getter alone.
        /// </summary>
        public string gMessage
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public SetTeamLeaderMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
