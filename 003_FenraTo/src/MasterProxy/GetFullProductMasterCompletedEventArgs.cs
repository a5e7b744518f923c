/*
 * Exposes two positional results of an asynchronous call: a clsZipFile at index 0 and an int count
 * at index 1 of the constructor's array.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetFullProductMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
         /// <summary>
         /// The count is unboxed from index 1 and is not computed from the clsZipFile. A null slot
         /// throws instead of giving 0.
         /// </summary>
         public int vCount
        {
            get
            {
                return ((int)(this.results[1]));
            }
        }

        public GetFullProductMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
