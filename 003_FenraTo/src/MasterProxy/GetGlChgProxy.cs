/*
 * Holds the results of four asynchronous calls as AsyncCompletedEventArgs subclasses that store
 * the raw results array and cast slots when properties are read.
 * getGlobalChargesDetailsCompletedEventArgs reads slots 0 to 2 as clsZipFile, int and
 * List<string>. getGlobalChargesUpdateCompletedEventArgs reads a string from slot 0, and the
 * remaining two read a clsZipFile from slot 0.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  public class getGlobalChargesDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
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
        // Unboxing cast of slot 1. For {zip, 25, list} it returns 25, and a null or non-int slot
        // throws.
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

    public getGlobalChargesDetailsCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Result is a string at slot 0, and reading it from an empty array throws
  /// IndexOutOfRangeException.
  /// </summary>
  public class getGlobalChargesUpdateCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public getGlobalChargesUpdateCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Single clsZipFile at slot 0, cast on each read.
  /// </summary>
  public class getChargesUpdateDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getChargesUpdateDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Ignores any slots after slot 0.
  /// </summary>
  public class getChargesMasterGridCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getChargesMasterGridCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
