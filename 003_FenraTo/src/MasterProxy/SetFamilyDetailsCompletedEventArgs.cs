/*
 * Completion arguments exposing two string slots of the results array: Result at index 0 and
 * gMessage at index 1.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class SetFamilyDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }
        /// <summary>
        /// The second slot is read independently of Result. The array is held by reference, so
        /// later changes to it show up here.
        /// </summary>
        public string gMessage
        {
            get
            {
                return ((string)(results[1]));
            }
        }

        public SetFamilyDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
