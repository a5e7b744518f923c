/*
 * Defines completion arguments for four asynchronous calls. Each keeps the raw results array and
 * exposes typed views of its slots when a property is read. GetClientMastBrokCompletedEventArgs
 * reads three slots: a clsZipFile, an int and a List<string>. The other three read only slot 0, as
 * a clsZipFile or, for GetBrokUpdateCompletedEventArgs, as a string.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  public class GetClientMastBrokCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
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
        // Slot 1 must be a boxed int. For results {zip, 3, list} this returns 3, while a null slot
        // throws NullReferenceException on unboxing.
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

    public GetClientMastBrokCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads slot 0 only, so any slots after it are ignored.
  /// </summary>
  public class GetBrokMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public GetBrokMasterCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  public class GetChargeCodeMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public GetChargeCodeMasterCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// A null slot 0 gives a null Result, while an empty array throws IndexOutOfRangeException when
  /// Result is read.
  /// </summary>
  public class GetBrokUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public GetBrokUpdateCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
