using System;

namespace CBIOS4NET
{
	/// <summary>
	///   Handle for an available CryptoBox.
	///   <seealso cref="CBIOS4NET.BoxInfo"/>
	///   <seealso cref="CBIOS4NET.Cryptobox"/>
	/// </summary>
	public unsafe class BoxHandle : BoxInfo
	{
		internal string _server;
		internal ushort _port;

		internal CryptoboxManager _cbManager;


		int _index;

		int _dwApp;

		/// <summary>
		///   CryptoBox index.
		/// </summary>
		public virtual int Index
		{
			get 
			{
				return _index;
			}
		}

		/// <summary>
		///   Open the referenced CryptoBox.
		/// </summary>
		/// <returns>The <see cref="CBIOS4NET.Cryptobox"/> object for the opened cryptobox.</returns>
		public Cryptobox Open()
		{
			// Each Open call creates a new worker thread, and the opened Cryptobox gets that same
			// context, so all native calls for this box run on one thread.
			ThreadContext tc = new ThreadContext();

			try { OpenCore(tc, 0); } catch { tc.Dispose(); throw; }

			return CryptoboxManager.CreateOpenedBoxInstance(tc, (uint)Index, 0);
		}

		/// <summary>
		///   Open the referenced CryptoBox.
		/// </summary>
		///<param name="wAppID">Application ID.If wAppID is 0, the cryptobox is opened in read-only mode,
		///<para>else it opens read/write </para>
		///</param>

		/// <returns>The <see cref="CBIOS4NET.Cryptobox"/> object for the opened cryptobox.</returns>
		public Cryptobox Open(ushort wAppID)
		{
			ThreadContext tc = new ThreadContext();

			try { OpenCore(tc, wAppID); } catch { tc.Dispose(); throw; }

			return CryptoboxManager.CreateOpenedBoxInstance(tc, (uint)Index, wAppID);
		}

		/// <summary>
		/// Startup, network connect and open must run on the thread that will later serve the box,
		/// so a call from any other thread is forwarded to tc.
		/// </summary>
		private void OpenCore(ThreadContext tc, ushort wAppID)
		{
			if (tc.InvokeRequired)
			{
				tc.Invoke(new __tc_OpenCore_tc_wAppID_deleg(OpenCore), new object[] { tc, wAppID });
				return;
			}

			CBIOSException.Verify(NativeMethods.CBIOS_Startup());
			NetworkCBManager cb = _cbManager as NetworkCBManager;
			// For a network manager that is connected, the connection is made again on this thread
			// before opening by index.
			if (cb != null && cb.IsConnected)
				NetworkCBManager.ConnectCore(cb._server, cb._port);

			// An application ID of 0 opens read-only, and any other value opens read/write; a
			// nonzero status throws a CBIOSException.
			CBIOSException.Verify(NativeMethods.CBIOS_OpenByIndex(Index, wAppID));
		}

		/// <summary>
		///   Handle for the box at a 1-based scan index (internal use only).
		/// </summary>
		internal BoxHandle(int index)
		{
			_index = index;
		}

		/// <summary>
		/// A handle has no open session, so its information is read by opening the box read-only
		/// on a thread of its own, which is ended afterwards.
		/// </summary>
		internal override void GetInfo()
		{
			ThreadContext tc = new ThreadContext();
			try
			{
				OpenCore(tc, 0);
				tc.Invoke(new __tc_GetInfo_deleg(ReadInfoAndClose), new object[0]);
			}
			finally
			{
				tc.Dispose();
			}
		}

		private void ReadInfoAndClose()
		{
			try
			{
				ReadInfo();
			}
			finally
			{
				NativeMethods.CBIOS_Close();
				NativeMethods.CBIOS_Disconnect();
				NativeMethods.CBIOS_Finish();
			}
		}

		private delegate AppInfo[] __tc_GetApplications_deleg();
		private delegate void __tc_GetInfo_deleg();
		private delegate byte[] __tc_GetSerialNum_deleg();
		private delegate void __tc_OpenCore_tc_wAppID_deleg(ThreadContext tc, ushort wAppID);
	}
}
