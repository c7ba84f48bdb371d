using System;
namespace CBIOS4NET
{
	/// <summary>
	/// Summary description for DataObjectExpirationDate.
	/// </summary>
	public unsafe partial class DataObjectExpirationDate : DataObject
	{
		/// <summary>
		/// Creates the data object with the given handle in the given RAM at the given offset.
		/// </summary>
		public DataObjectExpirationDate(uint handle, RAM ram, uint offset) : base(handle, ram, DataObjectType.DOExpirationDate, offset)
		{
		}

		public unsafe void Inc(uint days)
		{
			if (_tc.InvokeRequired)
			{
				_tc.Invoke(new __tc_Inc_deleg(this.Inc), new object[] { days });
			}
			else
			{
				CBIOSException.Verify(NativeMethods.TEOS_DoInc(_handle, days));
			}
		}

		public unsafe void Dec(uint days)
		{
			if (_tc.InvokeRequired)
			{
				_tc.Invoke(new __tc_Dec_deleg(this.Dec), new object[] { days });
			}
			else
			{
				CBIOSException.Verify(NativeMethods.TEOS_DoDec(_handle, days));
			}
		}

		/// <summary>
		///   Verify time limit constrained objects.
		/// </summary>
		/// <returns>
		///   TRUE if CryptoBox time is before expiration time, else FALSE.
		/// </returns>
		public bool Verify()
		{
			// Requires _tc to be set; a null context throws here before any device call.
			if (_tc.InvokeRequired)
			{
				object[] @params = new object[0];
				return (bool)_tc.Invoke(new __tc_Verify_deleg(Verify), @params);
			}

			// A zero status means the box time is still before expiry; any error status is
			// reported as expired instead of thrown.
			return NativeMethods.TEOS_DoVerify(this._handle,0,0,0,0) == 0;
		}
      

		/// <summary>
		///   Remove time constraints from time limited objects.
		/// </summary>
		public void Unlimited()
		{
			if (_tc.InvokeRequired)
			{
				object[] @params = new object[0];
				_tc.Invoke(new __tc_Unlimited_deleg(Unlimited), @params);
				return;
			}

			// Unlike Verify, a nonzero status here throws a CBIOSException.
			CBIOSException.Verify(NativeMethods.TEOS_DoUnlimited(this._handle, 0));
		}


		/// <summary>
		///   Extend time limit with one day.
		/// </summary>
		/// <seealso cref="DataObjectExpirationDate.Inc(uint)"/>
		public void Inc() 
		{
			// One-day convenience over Inc(uint days); Dec() likewise calls Dec(1).
			Inc(1);
		}


		/// <summary> Dec
		///   Shorten time limited object by one day.
		/// </summary>
		/// <seealso cref="DataObjectExpirationDate.Dec(uint)">
		/// </seealso>
		public void Dec() 
		{
			Dec(1);
		}


		/// <summary>
		///   Clears all day limit info.
		/// </summary>
		public void Clear()
		{
			if (_tc.InvokeRequired)
			{
				object[] @params = new object[0];
				_tc.Invoke(new __tc_Clear_deleg(Clear), @params);
				return;
			}

			CBIOSException.Verify(NativeMethods.TEOS_DoClear(this._handle, 0));
		}
      
		private delegate void __tc_Clear_deleg();
		private delegate void __tc_Dec_deleg(uint days);
		private delegate uint __tc_GetDaysLeft_deleg();
		private delegate DateTime __tc_GetExpirationDate_deleg();
		private delegate void __tc_Inc_deleg(uint days);
		private delegate void __tc_SetExpirationDate_deleg(DateTime value);
		private delegate void __tc_Unlimited_deleg();
		private delegate bool __tc_Verify_deleg();
	}
}
