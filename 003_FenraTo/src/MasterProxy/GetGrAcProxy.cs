/*
 * Defines completion arguments for five asynchronous calls.
 * getAccountGroupDetailCompletedEventArgs is the widest and reads four slots of its results array:
 * a clsZipFile at 0, an int at 1, a List<string> at 2 and a second clsZipFile at 3. Two classes
 * expose a string from slot 0 and two a clsZipFile from slot 0. All store the array unchanged and
 * cast at each property read.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  /// <summary>
  /// Expects at least four slots. A three-slot array still serves Result, count and RoleButton, but
  /// makes AccountGroup throw IndexOutOfRangeException.
  /// </summary>
  public class getAccountGroupDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public int count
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

    public Model.clsZipFile AccountGroup
    {
      get
      {
        // Slot 3 is cast to the same clsZipFile type as slot 0, so the two values can be told
        // apart only by position.
        return ((Model.clsZipFile)(this.results[3]));
      }
    }

    public getAccountGroupDetailCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads only slot 0, as a string.
  /// </summary>
  public class getAccountGroupMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public getAccountGroupMasterCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// A null slot 0 gives a null Result.
  /// </summary>
  public class getGroupCodeUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public getGroupCodeUpdateCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  public class getAccountGroupComboCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getAccountGroupComboCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Returns slot 0 as a clsZipFile, and callers interpret its contents themselves.
  /// </summary>
  public class CheckGroupCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public CheckGroupCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
