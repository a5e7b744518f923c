/*
 * Carries an asynchronous call's outcome as two positional strings: Result at index 0 and gMessage
 * at index 1 of the stored array.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SetCourierMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// Each string is cast on read. A non-string value at index 1 throws InvalidCastException,
        /// and a null gives null.
        /// </summary>
        public string gMessage
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public SetCourierMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
