namespace Dravarel.MGDS
  {
  using System;

  /// <summary>
  /// This type is the base class of all exception objects thrown when an API 
  /// function encounters an error.
  /// </summary>
  /// 
  public abstract class ApiException: ApplicationException
    {
    /// <summary>
    /// The error list is stored as a flat run of pairs: an even index holds an AppErrorType value
    /// and the following odd index holds the AppError code for that group.
    /// </summary>
    private Int32[]	_errorNums;
    /// <summary>
    /// This holds the name of the outermost API function reported to the caller, not necessarily
    /// the native call that failed.
    /// </summary>
    private string	_function;

    /// <summary>
    /// The array is kept by reference and is not copied, so later changes to the caller's array
    /// would show through ErrorOccurred.
    /// </summary>
    internal ApiException( string msg, string fn, int[] elist ) : base( msg )
      {
      // Both constructors set the function name, so ApiFunction can return null only when the
      // caller passes null.
      _function = fn;
      _errorNums = elist;
      }

    /// <summary>
    /// This overload is for errors with no code list. ErrorOccurred then always returns false.
    /// </summary>
    internal ApiException( string msg, string fn ) : base( msg )
      {
      // The function name is stored exactly as given, with no validation.
      _function = fn;
      // Null here is the "no codes" marker that ErrorOccurred tests before it walks the list.
      _errorNums = null;
      }

    /// <summary>
    /// The read-only property ApiFunction
    /// </summary>
    /// <value>
    /// Returns the complete name of the outermost API function to have the error condition.
    /// </value>
    public string ApiFunction { get { return _function; } }

    /// <summary>
    /// The method ErrorOccurred </summary>
    /// <param name="type"> Specifies group from where err value comes from 
    /// </param>
    /// <param name="err"> The error code returned  
    /// </param>
    /// <include file="ApiExcepParamValue.xml" path="doc/class[@name='ApiException']/method[@name='ErrorOccurred']/*" />
    public bool ErrorOccurred( AppErrorType type, AppError err )
      {
      // With no error list there is nothing to match, so no group and code pair can have occurred.
      if( _errorNums == null )
        return false;

      // The bound Length - 1 keeps i + 1 in range. For an odd-length array the last unpaired entry
      // is skipped; for example, 5 entries test only the pairs (0,1) and (2,3).
      for( int i = 0; i < _errorNums.Length - 1; i += 2 )
        if( _errorNums[ i ] == (Int32)type && _errorNums[ i + 1 ] == (Int32)err )
          return true;

      // This is reached for an empty array, or when no pair matches both the group and the code.
      return false;
      }
    }//ApiException
  }//Dravarel.MGDS
