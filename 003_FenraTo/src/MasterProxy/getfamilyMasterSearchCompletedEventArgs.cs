/*
 * Completion arguments that keep the caller's results array by reference and expose element 0 as a
 * clsZipFile through Result. Error, cancellation and user state are held by the base class.
 */
using System;
using Model;

namespace FenraTo.MasterProxy
{
    public class getfamilyMasterSearchCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;

        public clsZipFile Result
        {
            get
            {
                return ((clsZipFile)(this.results[0]));
            }
        }

        public getfamilyMasterSearchCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
