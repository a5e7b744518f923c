/*
 * Hands an asynchronous call's completion to its handler: Result reads results[0] as clsZipFile,
 * and Error, Cancelled and UserState come from the base.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class getDivPoolAllocCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                // An empty array throws IndexOutOfRangeException.
                return ((clsZipFile)(this.results[0]));
            }
        }
        public getDivPoolAllocCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
