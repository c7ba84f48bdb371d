using System;

namespace CBIOS4NET
{
	/// <summary>
	///   CryptoBox firmware version.
	/// </summary>
	public class BoxVersion
	{
		/// <summary>
		/// Built only inside the assembly from the two numbers reported by the box.
		/// </summary>
		internal BoxVersion(int hiVersion,int lowVersion)
		{
			_hiVer=hiVersion;
			_lowVer=lowVersion;
		}

		int _lowVer;
		/// <summary>
		///   Low version number.
		/// </summary>
		/// <value>CryptoBox firmware low version.</value>
		public   int LowVersion
		{
			get 
			{
				return _lowVer;
			}
		}
		int _hiVer;
		/// <summary>
		///   High version number.
		/// </summary>
		/// <value>CryptoBox firmware high version.</value>
		public   int HiVersion
		{
			get 
			{
				return _hiVer;
			}
		}

		/// <summary>
		///   Version number as string.
		/// </summary>
		/// <value>CryptoBox firmware version as string.</value>
		public   string Version
		{
			get 
			{
				// Formats as high.low, e.g. 3 and 12 give "3.12"; ToString returns the same text.
				return string.Format("{0:d}.{1:d}",_hiVer,_lowVer);
			}
		}

		/// <summary>
		///   Version number as string.
		/// </summary>
		/// <returns>CryptoBox firmware version as string.</returns>
		public   override string ToString()
		{
			return string.Format("{0:d}.{1:d}",_hiVer,_lowVer);
		}

	}
}
