/*
 * Completion arguments with a string Result cast from element 0 of the stored results array.
 * Error, cancellation and user state pass to the base class.
 */
using System;
using System.Windows;
using Model;

namespace FenraTo.MasterProxy
{
   public class OdinMarginSaveCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public string Result {
            get {
                return ((string)(this.results[0]));
            }
        }

        public OdinMarginSaveCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState)
            : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
