/*
 * Gathers completion arguments for many asynchronous calls. Each is an AsyncCompletedEventArgs
 * subclass that keeps the results array passed to its constructor and casts one slot per property
 * read. Most classes expose only a Model.clsZipFile at slot 0, but a few differ.
 * ClientMasterInfoCompletedEventArgs adds two ints, getClientMaxCountCompletedEventArgs puts an
 * int at slot 0 and a List<string> at slot 1, getIndClientDetCompletedEventArgs reads five
 * strings, and getClientCountCompletedEventArgs pairs a clsZipFile with an int. Nothing is checked
 * at construction, so a short or mistyped array fails only when the affected property is read.
 */
using System;
using System.ComponentModel;
using System.Collections.Generic;

namespace FenraTo.MasterProxy
{
  /// <summary>
  /// Three-slot layout of clsZipFile, int and int, with no RoleButton. For {zip, 120, 40}, Result
  /// is zip, Count is 120 and CurrPos is 40.
  /// </summary>
  public class ClientMasterInfoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public int Count
    {
      get
      {
        // Slot 1 is unboxed to int, so it must be a boxed int and not null.
        return ((int)(this.results[1]));
      }
    }

    public int CurrPos
    {
      get
      {
        // Also unboxed, from slot 2, which here holds an int, whereas the three-slot classes in
        // other files keep a List<string> at slot 2.
        return ((int)(this.results[2]));
      }
    }

    /// <summary>
    /// results is stored by reference, so edits the caller makes to the array afterwards show
    /// through Count and CurrPos.
    /// </summary>
    public ClientMasterInfoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Slot order differs from the other classes: the int sits at slot 0 and RoleButton at slot 1. An
  /// array built for the clsZipFile-first layout would make both properties throw
  /// InvalidCastException.
  /// </summary>
  public class getClientMaxCountCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public int Result
    {
      get
      {
        // Unboxing cast, so a null slot 0 throws NullReferenceException. For {42, list} this
        // returns 42.
        return ((int)(this.results[0]));
      }
    }

    public List<string> RoleButton
    {
      get
      {
        return ((List<string>)(this.results[1]));
      }
    }

    public getClientMaxCountCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Needs at least five slots, all strings, read in order as Result, Termcode, Clientcode,
  /// Branchcode and CIvrcode. A four-slot array makes only CIvrcode throw.
  /// </summary>
  public class getIndClientDetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public string Result
    {
      get
      {
        return ((string)(this.results[0]));
      }
    }

    public string Termcode
    {
      get
      {
        // Reference cast, so a null slot returns null, while a non-string value throws
        // InvalidCastException.
        return ((string)(this.results[1]));
      }
    }

    public string Clientcode
    {
      get
      {
        return ((string)(this.results[2]));
      }
    }

    public string Branchcode
    {
      get
      {
        return ((string)(this.results[3]));
      }
    }

    public string CIvrcode
    {
      get
      {
        // Index 4 is the highest slot read anywhere in this file.
        return ((string)(this.results[4]));
      }
    }

    /// <summary>
    /// The five strings are not copied out here, so each property reads the array as it stands at
    /// that moment.
    /// </summary>
    public getIndClientDetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads slot 0 only. Extra slots are ignored, and an empty array makes Result throw
  /// IndexOutOfRangeException.
  /// </summary>
  public class getSearchClientCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getSearchClientCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Same single-slot clsZipFile shape as getSearchClientCompletedEventArgs.
  /// </summary>
  public class getSearchClientDtlsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getSearchClientDtlsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Result casts slot 0 to clsZipFile on every read, and a null slot gives null.
  /// </summary>
  public class getClientSearchbyClientCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getClientSearchbyClientCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// One clsZipFile at slot 0, and a string or any other type there throws InvalidCastException
  /// when read.
  /// </summary>
  public class getISINCodebyScripCodeCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getISINCodebyScripCodeCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Single-slot clsZipFile holder. The error and cancellation flag travel through the base class,
  /// not the array.
  /// </summary>
  public class getDirectClCodedetCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getDirectClCodedetCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Only slot 0 is read. The userState passed to the constructor comes back through the inherited
  /// UserState property.
  /// </summary>
  public class clientMasterCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public clientMasterCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Two-slot layout, with a clsZipFile at 0 and an int Count at 1 and no RoleButton. For {zip, 9},
  /// Count is 9.
  /// </summary>
  public class getClientCountCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public int Count
    {
      get
      {
        // Unboxes slot 1, so a one-element array makes this throw IndexOutOfRangeException while
        // Result still works.
        return ((int)(this.results[1]));
      }
    }

    public getClientCountCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// getFirstHolder, getSecondHolder and getThirdHolder completion classes share one shape: a
  /// clsZipFile at slot 0.
  /// </summary>
  public class getFirstHolderCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getFirstHolderCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Same layout as getFirstHolderCompletedEventArgs.
  /// </summary>
  public class getSecondHolderCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getSecondHolderCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Same layout again, so the three holder classes differ only in name.
  /// </summary>
  public class getThirdHolderCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getThirdHolderCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Single clsZipFile at slot 0, and later slots are ignored.
  /// </summary>
  public class getAdditionalInformCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getAdditionalInformCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Single clsZipFile at slot 0, cast afresh on each read.
  /// </summary>
  public class getKRALookupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getKRALookupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads slot 0 only, as clsZipFile.
  /// </summary>
  public class getAddnlGridLookupCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getAddnlGridLookupCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// The three getjallaLor classes share one shape, reading a clsZipFile from slot 0.
  /// </summary>
  public class getjallaLorICompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getjallaLorICompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Same layout as getjallaLorICompletedEventArgs.
  /// </summary>
  public class getjallaLorIICompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getjallaLorIICompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Same layout as the other two getjallaLor classes.
  /// </summary>
  public class getjallaLorIIICompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getjallaLorIIICompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads only slot 0, as clsZipFile, whereas GetClientMastBrokCompletedEventArgs also reads slots
  /// 1 and 2.
  /// </summary>
  public class getBrokerageCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getBrokerageCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// getUserDefineDetailIICompletedEventArgs and getUserDefineCompletedEventArgs have identical
  /// layouts, a clsZipFile at slot 0.
  /// </summary>
  public class getUserDefineDetailIICompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getUserDefineDetailIICompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Single-slot clsZipFile holder, matching getUserDefineDetailIICompletedEventArgs.
  /// </summary>
  public class getUserDefineCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getUserDefineCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads slot 0 as clsZipFile, and a null slot gives a null Result.
  /// </summary>
  public class getSmsInfoCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getSmsInfoCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// One clsZipFile at slot 0, and an empty array throws IndexOutOfRangeException on read.
  /// </summary>
  public class getClientStatusCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getClientStatusCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Single clsZipFile at slot 0.
  /// </summary>
  public class getBasicDataIVCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getBasicDataIVCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads slot 0 only, cast to clsZipFile at each access.
  /// </summary>
  public class getJointHolderCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getJointHolderCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Single-slot clsZipFile holder, unlike GetUccDetailsCompletedEventArgs, which also reads slots
  /// 1 and 2.
  /// </summary>
  public class getUccMastDetailsCompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getUccMastDetailsCompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }

  /// <summary>
  /// Reads slot 0 as clsZipFile, and further slots are ignored.
  /// </summary>
  public class getGenOptICompletedEventArgs : System.ComponentModel.AsyncCompletedEventArgs
  {
    private object[] results;
    public Model.clsZipFile Result
    {
      get
      {
        return ((Model.clsZipFile)(this.results[0]));
      }
    }

    public getGenOptICompletedEventArgs(object[] results, System.Exception error, bool cancelled, object userState) : base(error, cancelled, userState)
    {
      this.results = results;
    }
  }
}
