/*
 * Exposes a clsZipFile at index 0 and an int count at index 1 of the stored results array from an
 * asynchronous call.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
   public class GetZonalCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
         /// <summary>
         /// Reads index 1 independently of Result. A missing or null slot makes this getter throw,
         /// while Result may still succeed.
         /// </summary>
         public int vCount
        {
            get
            {
                return ((int)(this.results[1]));
            }
        }

        public GetZonalCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
