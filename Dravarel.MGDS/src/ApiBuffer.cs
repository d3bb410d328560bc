/*
 * Wraps one native API buffer from mgdslink14.dll: the constructor begins it for a function code,
 * Execute runs it, UnpackPLink reads integers from it, and Dispose ends it. Each member checks the
 * held pointer first, so calls after Dispose throw ObjectDisposedException, and native failures
 * pass the function name to Cad.ApiErrorException.
 */
using System;
using System.Runtime.InteropServices;

namespace Dravarel.MGDS
{
	internal class ApiBuffer :IDisposable
	{
		#region DllsImport

		[DllImport("mgdslink14.dll")]
		private static extern unsafe void * CadApiBufferBegin( int fncode ) ;

		[DllImport("mgdslink14.dll")]
		private static extern unsafe bool CadApiBufferExecute( void * apib ) ;

		[DllImport("mgdslink14.dll")]
		private static extern unsafe int CadApiBufferUnpackPLink(void* apib, out int value);

		[DllImport("mgdslink14.dll")]
		private static extern unsafe void  CadApiBufferEnd( void * apib ) ;
		#endregion

		private string m_name ;
		private unsafe void* m_apib = null;

		public unsafe ApiBuffer( int functionCode, string functionName )
		{
			m_name = functionName ; 
			m_apib = CadApiBufferBegin(functionCode);
			if (m_apib == null)
			{
				Cad.ApiErrorException(m_name );
			}

		}

		public unsafe void Execute( )
		{
			if (m_apib == null)
			{
				throw new ObjectDisposedException(this.GetType().FullName);

			} 

			if ( CadApiBufferExecute(m_apib) == false )
			{
				Cad.ApiErrorException(m_name );
			}
		}
		
		public unsafe bool UnpackPLink(out int value)
		{
			if (m_apib == null)
			{
				throw new ObjectDisposedException(this.GetType().FullName);

			} 
			int rv = CadApiBufferUnpackPLink(m_apib, out value);
			if( rv < 0 )
			{
				Cad.ApiErrorException(m_name );
			}
			// A negative code is reported above; 0 gives false and any positive code gives true,
			// e.g. rv = 1 returns true.
			return ( rv!=0 ) ;
		}

		public unsafe void Dispose()
		{	
			if (m_apib != null)
			{
				void * apib = m_apib;

				// Clearing the field before ending the buffer makes a second Dispose do nothing,
				// even if the end call fails.
				m_apib = null;
				CadApiBufferEnd( apib );
			}
		}

	}
}
