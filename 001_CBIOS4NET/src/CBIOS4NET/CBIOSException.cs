using System;
using System.Resources;
namespace CBIOS4NET
{
	/// <summary>
	///   CBIOS exception class.
	///   Is thrown in exception cases.
	/// </summary>

	public class CBIOSException : Exception, IDisposable
	{
		/// <summary>
		/// Raw native status code, exposed through ErrorCode cast to CBIOSErrorCode; unknown values
		/// are kept as plain numbers.
		/// </summary>
		int _errorCode;

		/// <summary>
		///   CBIOS exception constructor.
		/// </summary>
		/// <param name="cbiosErrorCode">Error code.</param>
		/// <param name="innerException">Inner exception.</param>
		public CBIOSException(int cbiosErrorCode, Exception innerException) : base(null, innerException)
		{
			_errorCode = cbiosErrorCode;
		}


		/// <summary>
		///   CBIOS exception constructor.
		/// </summary>
		/// <param name="cbiosErrorCode">Error code.</param>
		public CBIOSException(int cbiosErrorCode) :base ()
		{
			_errorCode = cbiosErrorCode;
		}

		/// <summary>
		///   CBIOS error code.
		/// </summary>
		/// <value>CBIOS error code.</value>
		public virtual CBIOSErrorCode ErrorCode
		{
			get
			{
				return (CBIOSErrorCode)_errorCode;
			}
		}


		static ResourceManager rm = new ResourceManager( "CBIOS4NET.CBIOSErrors",typeof(CBIOSException).Assembly);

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
		/// Every wrapper call passes the native return value through here: zero means success and
		/// is returned, anything else throws.
		/// </summary>
		internal static uint Verify(uint dwErrCode)
		{
			if (0U==dwErrCode)
			{
				return 0U;
			}
			else
			{
				// The uint code is cast to int to fit the constructor; the enum cast in ErrorCode
				// restores the same bits.
				throw new CBIOSException((int)dwErrCode);

			}

		}

	}
}
