using System;
using System.Resources;
namespace DataProtection
{
	/// <summary>
	///   CryptoBox DP exception class.
	///   Is thrown in exception cases.
	/// </summary>

	public class DPException : Exception, IDisposable
	{
		/// <summary>
		/// Raw native status code; ErrorCode exposes it cast to DPErrorCode, so values outside that
		/// enum still come through as plain numbers.
		/// </summary>
		int _errorCode;

		/// <summary>
		///   CryptoBox DP exception constructor.
		/// </summary>
		/// <param name="dpErrorCode">Error code.</param>
		/// <param name="innerException">Inner exception.</param>
		public DPException(int dpErrorCode, Exception innerException) : base(null, innerException)
		{
			_errorCode = dpErrorCode;
		}


		/// <summary>
		///   CryptoBox DP exception constructor.
		/// </summary>
		/// <param name="dpErrorCode">Error code.</param>
		public DPException(int dpErrorCode) :base ()
		{
			_errorCode = dpErrorCode;
		}

		/// <summary>
		///   CryptoBox DP exception constructor for an error raised by this wrapper itself.
		/// </summary>
		/// <param name="code">Error code.</param>
		public DPException(DSCode code) : this((int)code)
		{
		}

		/// <summary>
		///   DP error code.
		/// </summary>
		/// <value>DP error code.</value>
		public virtual DPErrorCode ErrorCode
		{
			get
			{
				return (DPErrorCode)_errorCode;
			}
		}


		static ResourceManager rm = new ResourceManager( "CBIOS4NET.DPErrors",typeof(DPException).Assembly);

		/// <summary> Dispose methode </summary> 
		/// <param name="why">= TRUE --> from Dispose(void)</param>
		protected virtual void Dispose(bool why) 
		{
        		// no unmanaged resources to dispose of
		}


		/// <summary> IDisposable Dispose </summary>
		public void Dispose() 
		{
        		Dispose(true); 
			GC.SuppressFinalize(this);
		}



		/// <summary>
		/// Turns a native status into control flow: zero passes through as zero, any other value is
		/// thrown as a DPException carrying that code.
		/// </summary>
		internal static uint Verify(uint dwErrCode)
		{
			if (0U==dwErrCode)
			{
				return 0U;
			}
			else
			{
				// The uint is cast to int here and back to the enum in ErrorCode, so large codes
				// keep their bit pattern.
				throw new DPException((int)dwErrCode);

			}

		}

	}
}
