/*
 * Reports an asynchronous call with two values from one stored array: Result as clsZipFile at slot
 * 0, and p_OutputType as string at slot 1.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class getDosReportSettelmentMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public string p_OutputType {
            get {
                // A one-element array throws IndexOutOfRangeException here.
                return ((string)(this.results[1]));
            }
        }
        public getDosReportSettelmentMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
    }
}
