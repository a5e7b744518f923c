/*
 * Typed completion arguments for an asynchronous HSN details call. The type forwards error,
 * cancellation and userState to AsyncCompletedEventArgs, then reads a clsZipFile from slot 0 and a
 * RoleButton List<string> from slot 1 of the stored result array.
 */
namespace FenraTo.MasterProxy {
    using System.ComponentModel;
    using System;
    using System.ServiceModel;
    
    
    public class getHSNDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs {
        private object[] results;

        public getHSNDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
                base(error, cancelled, userState) {
            this.results = results;
        }
        
        public Model.clsZipFile Result {
            get {
                return ((Model.clsZipFile)(this.results[0]));
            }
        }
        
        public System.Collections.Generic.List<string> RoleButton {
            get {
                return ((System.Collections.Generic.List<string>)(this.results[1]));
            }
        }
    }
}
