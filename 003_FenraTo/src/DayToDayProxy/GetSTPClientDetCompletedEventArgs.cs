/*
 * Unpacks an asynchronous call's results array into seven typed getters: slot 0 is Result, slots 1
 * to 3 are int counts, and slots 4 to 6 are clsZipFile values. Error, cancellation and user state
 * stay in the AsyncCompletedEventArgs base.
 */
using Model;
using System;
using System.ComponentModel;
namespace FenraTo.DayToDayProxy {
    public class GetSTPClientDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;
        public clsZipFile Result {
            get {
                return ((clsZipFile)(this.results[0]));
            }
        }
        public int tnFTcount {
            get {
                // This is an unboxing cast: a null slot throws NullReferenceException, and a boxed
                // long such as 5 throws InvalidCastException instead of converting.
                return ((int)(this.results[1]));
            }
        }
        public int tnNSDLcount {
            get {
                return ((int)(this.results[2]));
            }
        }
        public int tnNSEITcount {
            get {
                return ((int)(this.results[3]));
            }
        }
        public clsZipFile tcFTfilename {
            get {
                return ((clsZipFile)(this.results[4]));
            }
        }
        public clsZipFile tcNSDLfilename {
            get {
                return ((clsZipFile)(this.results[5]));
            }
        }
        public clsZipFile tcNSEITfilename {
            get {
                return ((clsZipFile)(this.results[6]));
            }
        }
        public GetSTPClientDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            // Every getter can succeed only if the array has at least seven elements.
            this.results = results;
        }
    }
}
