/*
 * Holds the outcome of asynchronous service calls as AsyncCompletedEventArgs subclasses. Each one
 * keeps the object array given to its constructor, while the base class keeps the error, the
 * cancellation flag and the user state. Typed properties read fixed slots of that array and cast
 * them. Slot 0 is the main result, either a Model.clsZipFile or a string, and the three-slot
 * classes add an int at slot 1 and a List<string> at slot 2. Nothing is copied or checked when the
 * array is stored, so a read fails only at that moment if a slot is missing or holds another type.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  /// <summary>
  /// Expects a results array of at least three slots, in the order Result, vCount, RoleButton. For
  /// example, {zip, 12, buttons} gives Result = zip, vCount = 12 and RoleButton = buttons.
  /// </summary>
  public class GetClientMastDPIDCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    /// <summary>
    /// Kept by reference as passed, and the getters index into it on every read instead of caching,
    /// so later changes to the caller's array show up here.
    /// </summary>
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        // Check Error and Cancelled first, because this getter indexes results without consulting
        // them. A null array throws NullReferenceException and a slot 0 that is not a clsZipFile
        // throws InvalidCastException.
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public int vCount
    {
      get
      {
        // This is an unboxing cast, so slot 1 must hold exactly a boxed int. A null there throws
        // NullReferenceException, and a boxed long or a string throws InvalidCastException.
        return ((int)(this.results[1]));
      }
    }

    public List<string> RoleButton
    {
      get
      {
        // This is a reference cast, so a null slot 2 comes back as null instead of throwing.
        return ((List<string>)(this.results[2]));
      }
    }

    /// <summary>
    /// The base constructor records error, cancelled and userState. A null results array is
    /// accepted here and fails only when a property is read.
    /// </summary>
    public GetClientMastDPIDCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Uses the same three-slot layout and casting rules as GetClientMastDPIDCompletedEventArgs,
  /// under a different event name.
  /// </summary>
  public class GetClientMastClientCommompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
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

    public GetClientMastClientCommompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Only slot 0 is read, so a one-element results array is enough and any further slots are
  /// ignored.
  /// </summary>
  public class GetSplitDPMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public GetSplitDPMasterCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  public class getdpSearchMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getdpSearchMasterCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Slot 0 is cast to string, so a null element gives a null Result, while an empty array throws
  /// IndexOutOfRangeException.
  /// </summary>
  public class GetdpidDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public GetdpidDetailsCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Single-slot clsZipFile holder with the same shape as GetSplitDPMasterCompletedEventArgs.
  /// </summary>
  public class DematDetailsCheckCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public DematDetailsCheckCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  public class getSearchMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getSearchMasterCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Three-slot layout of clsZipFile, int and List&lt;string&gt;, identical to
  /// GetClientMastDPIDCompletedEventArgs.
  /// </summary>
  public class GetClientAddressCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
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

    public GetClientAddressCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads only slot 0, cast to clsZipFile.
  /// </summary>
  public class getstatecitylookupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getstatecitylookupCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Exposes one string from slot 0, as GetdpidDetailsCompletedEventArgs does.
  /// </summary>
  public class GetAddressDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public GetAddressDetailsCompletedEventArgs(object[] results, Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
