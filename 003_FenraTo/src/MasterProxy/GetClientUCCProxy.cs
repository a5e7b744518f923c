/*
 * Carries the results of three asynchronous calls as AsyncCompletedEventArgs subclasses.
 * GetUccDetailsCompletedEventArgs reads a clsZipFile, an int and a List<string> from slots 0, 1
 * and 2 of its results array. The two update classes read only a string from slot 0. Each getter
 * casts on access, so a type mismatch shows up only when that property is read.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  public class GetUccDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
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

    /// <summary>
    /// Stores results as given. With results {zip, 0, null}, vCount is 0 and RoleButton is null,
    /// both without error.
    /// </summary>
    public GetUccDetailsCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  public class GetUccUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public GetUccUpdateCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Same shape as GetUccUpdateCompletedEventArgs: one string at slot 0.
  /// </summary>
  public class GetNomineeUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public GetNomineeUpdateCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
