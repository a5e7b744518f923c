/*
 * Wraps a two-slot results array: Result casts index 0 to clsZipFile and vCount unboxes index 1 to
 * int, each time it is read.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetTeamLeaderMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Needs a boxed int at index 1. An array of length one throws IndexOutOfRangeException,
        /// and a null entry throws NullReferenceException.
        /// </summary>
        public int vCount
        {
            get
            {
                return ((int)(this.results[1]));
            }
        }

        public GetTeamLeaderMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
