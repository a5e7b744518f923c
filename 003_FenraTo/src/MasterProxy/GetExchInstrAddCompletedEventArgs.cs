/*
 * Wraps the completion of one asynchronous call by storing its results array and exposing slot 0
 * as a Model.clsZipFile, cast at each read, next to the error, cancellation flag and user state
 * kept by AsyncCompletedEventArgs.
 */
using System;
using System.ComponentModel;
using System.ServiceModel;

namespace FenraTo.MasterProxy
{
  public class GetExchInstrAddCompletedEventArgs : AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public GetExchInstrAddCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : 
            base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
