/*
 * Provides completion arguments for four asynchronous calls. getExchangeMasterCompletedEventArgs
 * and getEmployeeTargetMasterCompletedEventArgs read a clsZipFile from slot 0, an int named count
 * from slot 1 and a List<string> from slot 2. GetExchangeMasterDetailCompletedEventArgs and
 * SetEmpTargetMasterCompletedEventArgs expose only a string from slot 0. The array passed to each
 * constructor is stored as it is and cast slot by slot at each property read.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  public class getExchangeMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    /// <summary>
    /// Named count here, while classes in other files use vCount for the int at slot 1, so callers
    /// must use this exact name.
    /// </summary>
    public int count
    {
      get
      {
        // Unboxes slot 1, which must be a boxed int. For {zip, 7, list} this returns 7, and a null
        // slot throws NullReferenceException.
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

    public getExchangeMasterCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Same slot layout as getExchangeMasterCompletedEventArgs.
  /// </summary>
  public class getEmployeeTargetMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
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

    public getEmployeeTargetMasterCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  public class GetExchangeMasterDetailCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public GetExchangeMasterDetailCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Only slot 0 is read, as a string, and a null slot gives a null Result.
  /// </summary>
  public class SetEmpTargetMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public SetEmpTargetMasterCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
