/*
 * Wraps the results of two asynchronous calls. getClientGlobalOptionCompletedEventArgs reads a
 * clsZipFile from slot 0 and a List<string> from slot 1. GetGlobalOptUpdateCompletedEventArgs
 * reads a string from slot 0. Both cast on each property read.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  public class getClientGlobalOptionCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public List<string> RoleButton
    {
      get
      {
        // RoleButton sits at slot 1 here, not at slot 2 as in the three-slot classes, because no
        // int comes between it and Result.
        return ((List<string>)(this.results[1]));
      }
    }

    public getClientGlobalOptionCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  public class GetGlobalOptUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public GetGlobalOptUpdateCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
