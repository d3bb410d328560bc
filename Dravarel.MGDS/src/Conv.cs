namespace Dravarel.MGDS
  {
  using System;

  /// <summary>
  /// Obsolete - Contains classes used by the .Net Framework.
  /// </summary>
  /// 
  internal class Conv 
    {
    /// <summary>
    /// The constant AnySession </summary> 
    public const int AnySession = 0;

    /// <summary>
    /// The private constructor stops instances being made; the class only carries a constant and
    /// nested enums.
    /// </summary>
    private Conv() {}
    
    /// <summary>
    /// The enumeration Ret </summary> 
    [Serializable]
    public enum Ret 
      {
      /// <summary>
      /// The enumeration Fail  </summary>
      Fail,
      /// <summary>
      /// The enumeration OK  </summary>
      OK,
      /// <summary>
      /// The enumeration RefCount  </summary>
      RefCount,
      /// <summary>
      /// The enumeration Timeout  </summary>
      Timeout,
      /// <summary>
      /// The enumeration Active  </summary>
      Active
      };

    /// <summary>
    /// The enumeration Ref </summary> 
    [Serializable]
    public enum Ref 
      {
      /// <summary>
      /// The enumeration NoRefCount  </summary>
      NoRefCount,
      /// <summary>
      /// The enumeration RefCount  </summary>
      RefCount
      };
    }
  }//Dravarel.MGDS
