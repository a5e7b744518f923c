/*
 * Carries an asynchronous call's outcome as a clsZipFile at index 0 and an int at index 1 of one
 * results array, with completion state in the base class.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetIntroducerMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        /// <summary>
        /// Read separately from Result. An array of length one makes this getter throw
        /// IndexOutOfRangeException while Result still succeeds.
        /// </summary>
        public int vCount
        {
            get
            {
                return ((int)(this.results[1]));
            }
        }

        public GetIntroducerMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
