/*
 * Loads message strings by resource ID from isimsg14.dll, caching its module handle in a static
 * after the first non-zero GetModuleHandle result.
 */
using System;
using System.Runtime.InteropServices;

namespace Dravarel.MGDS
{
	class IsiMessage
	{
		static IntPtr hInstance = new IntPtr( 0 ) ; 

		#region IsiMessage
		public const UInt32 IDS_ISI_CADFILER_APP_ERROR =214 ;

		public const UInt32 IDS_ISI_CADLINK_APP_ERROR 		=215 ; 

		public const UInt32 IDS_ISI_CADLINK_ARRAY_ERROR		=216 ;

		public const UInt32 IDS_ISI_CADLINK_CONVSTARTFAIL	=222 ;

		public const UInt32 IDS_ISI_CADLINK_CONVSTARTTIMEOUT	=223 ;
 
		public static string isiMsg(UInt32 id) 
		{
			if ( hInstance == new IntPtr( 0 ) ) 
			{
				hInstance = GetModuleHandle( "isimsg14.dll" ) ;
			}

			IntPtr strP ;
			// A buffer size of 0 makes LoadStringW return a read-only pointer into the resource
			// and the string's length rather than copying it; PtrToStringUni then copies exactly
			// that many characters.
			int	l =LoadStringW( hInstance, id, out strP, 0 ) ;
			return Marshal.PtrToStringUni( strP, l ) ; 
		}

		#endregion 

		#region Dlls Import

		[DllImport("user32.dll", CharSet=CharSet.Unicode, ExactSpelling = true)]
		private static extern int LoadStringW( IntPtr hInstance,   UInt32  uID, out IntPtr lpBuffer, int nBufferMax ) ; 

		[DllImport("kernel32.dll" , CharSet = CharSet.Unicode)]
		private static extern IntPtr GetModuleHandle(string lpModuleName) ;
		#endregion 
	}
}
