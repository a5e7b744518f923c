/*
 * Defines completion arguments for five asynchronous calls across two blocks of the same
 * namespace. Each keeps its results array and casts slots when properties are read.
 * ClientQuerySaveCompletedEventArgs returns a string from slot 0, and the other four return a
 * clsZipFile from slot 0. getQueryDetailsCompletedEventArgs also reads a List<string> from slot 1
 * and a System.Data.DataTable from slot 2.
 */
using System;
using System.ComponentModel;
using System.Data;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  public class ClientQuerySaveCompletedEventArgs : AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        // A null slot 0 gives a null Result, while an empty array throws IndexOutOfRangeException.
        return ((string)(this.results[0]));
      }
    }

    public ClientQuerySaveCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Single clsZipFile at slot 0.
  /// </summary>
  public class getClientQueryDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getClientQueryDetailsCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads slot 0 only, as clsZipFile.
  /// </summary>
  public class getClientQryIndDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getClientQryIndDetCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}

namespace FenraTo.MasterProxy
{
  /// <summary>
  /// Three-slot layout of clsZipFile, List&lt;string&gt; and DataTable. For {zip, files, table},
  /// the properties return those three objects.
  /// </summary>
  public class getQueryDetailsCompletedEventArgs : AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public List<string> FileList
    {
      get
      {
        // FileList takes slot 1, where classes in other files keep an int count, so arrays of the
        // two layouts cannot be swapped.
        return ((List<string>)(this.results[1]));
      }
    }

    public DataTable tblResult
    {
      get
      {
        // Reference cast to DataTable, so a null slot gives null and any other type throws
        // InvalidCastException.
        return ((DataTable)(this.results[2]));
      }
    }

    public getQueryDetailsCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads slot 0 only, unlike getQueryDetailsCompletedEventArgs.
  /// </summary>
  public class getQueryDetailsTestCompletedEventArgs : AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getQueryDetailsTestCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
