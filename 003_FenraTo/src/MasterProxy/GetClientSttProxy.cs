/*
 * Wraps the results of two asynchronous calls. GetContractSTPSettingCompletedEventArgs exposes
 * slots 0 to 2 of its results array as clsZipFile, int and List<string>, and
 * GetContractSTPDetailsCompletedEventArgs exposes slot 0 as a string. Values are cast at each
 * property read, not at construction.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  public class GetContractSTPSettingCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public int vCount
    {
      get
      {
        // Requires a boxed int in slot 1, and any other boxed numeric type throws
        // InvalidCastException.
        return ((int)(this.results[1]));
      }
    }

    public List<string> RoleButton
    {
      get
      {
        return ((List<string>)(this.results[2]));
      }
    }

    public GetContractSTPSettingCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  public class GetContractSTPDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public GetContractSTPDetailsCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
