/*
 * Holds an asynchronous call's outcome in one positional array: Result reads element 0 as a
 * clsZipFile and Count reads element 1 as an int.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class CMSBankCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public int Count
        {
            get
            {
                // Unboxing needs a boxed int at index 1. A null entry throws
                // NullReferenceException and any other type throws InvalidCastException.
                return ((int)(this.results[1]));
            }
        }

        public CMSBankCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
