/*
 * Defines completion arguments for three asynchronous calls. Each constructor hands the error,
 * cancellation flag and user state to AsyncCompletedEventArgs and keeps the results array, and
 * each property casts one slot when read. getGroupExchangeBookCompletedEventArgs reads three
 * slots: a clsZipFile, an int count and a List<string>. The other two read slot 0 only.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  public class getGroupExchangeBookCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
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
        // Slot 1 must hold a boxed int. Any other type throws InvalidCastException when this
        // property is read, not when the object is built.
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

    public getGroupExchangeBookCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Exposes a single string from slot 0.
  /// </summary>
  public class getGroupExchangeBookDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public getGroupExchangeBookDetailCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// A one-element results array is enough, and further slots are ignored.
  /// </summary>
  public class getExchBookTypeComboCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getExchBookTypeComboCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
