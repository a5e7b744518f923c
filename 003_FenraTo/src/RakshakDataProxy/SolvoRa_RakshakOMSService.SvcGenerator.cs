/*
 * Holds the reply of the getClientSnapShot asynchronous call on top of AsyncCompletedEventArgs. It
 * reads a Model.clsZipFile from slot 0 of the stored object array and a string from slot 1.
 */
using System;
using System.ComponentModel;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Animation;
using System.ServiceModel;
using FenraTo.RakshakDataProxy;
namespace FenraTo.RakshakDataProxy
{
    public class getClientSnapShotCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
    {
        private object[] results;
        public Model.clsZipFile Result
        {
            get
            {
                return ((global::Model.clsZipFile)(this.results[0]));
            }
        }
        public string vError
        {
            get {
                // vError is slot 1 cast to string and is separate from the base Error exception; a
                // one-element array makes this getter throw.
                return ((string)(this.results[1]));
            }
        }
        public getClientSnapShotCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState)
        {
            this.results = results;
        }
    }
}
