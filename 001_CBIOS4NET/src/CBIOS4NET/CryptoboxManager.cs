using System;
using System.Text;

namespace CBIOS4NET
{
    /// <summary>
    /// Base class for locating and opening CryptoBoxes.
    /// </summary>
    public abstract partial class CryptoboxManager : IDisposable
    {
        /// <summary>
        /// Each Core method opens on the thread of the ThreadContext passed in. The same context is
        /// then given to the box instance, so later calls on the box run on that thread.
        /// </summary>
        internal abstract void OpenByNameCore(ThreadContext tc, uint dwBoxName, ushort wAppID);
        internal abstract void OpenByIDCore(ThreadContext tc, ushort wAppID);
        internal abstract void OpenByIndexCore(ThreadContext tc, int iBoxIndex, ushort wAppID);
        internal abstract void OpenByLabelCore(ThreadContext tc, byte[] label, ushort wAppID);

        /// <summary>
        /// Scans for attached CryptoBoxes.
        /// </summary>
        /// <returns>Handles of the found boxes.</returns>
        public virtual BoxHandle[] ScanBoxes()
        {
            // Box handles are 1-based. A count of n gives handles 1 through n, and a count of 0
            // gives an empty array.
            int count = NativeMethods.CBIOS_ScanBoxes();
            // -1 from the native scan is the failure signal. Any other value is used directly as
            // the array length.
            if (count == -1)
            {
                throw new CBIOSException((int)CBIOSErrorCode.CBIOSERR_NOT_INITIALIZED);
            }
            BoxHandle[] boxes = new BoxHandle[count];
            for (int i = 1; i <= count; i++)
            {
                boxes[i - 1] = new BoxHandle(i);
            }
            return boxes;
        }

        /// <summary>
        /// Opens the CryptoBox with the specified application ID.
        /// </summary>
        public Cryptobox OpenByAppId(ushort wAppID)
        {
            // Each open gets its own ThreadContext, so every opened box has its own dispatch
            // thread.
            ThreadContext tc = new ThreadContext();
            try { OpenByIDCore(tc, wAppID); } catch { tc.Dispose(); throw; }
            // 0 is passed as the index when the box is not opened by index.
            return CreateOpenedBoxInstance(tc, 0u, wAppID);
        }

        /// <summary>
        /// Opens the CryptoBox with the specified index and application ID.
        /// </summary>
        public Cryptobox OpenByIndex(int iBoxIndex, ushort wAppID)
        {
            ThreadContext tc = new ThreadContext();
            try { OpenByIndexCore(tc, iBoxIndex, wAppID); } catch { tc.Dispose(); throw; }
            // A negative index wraps to a large uint in this cast. Only the native open checks the
            // index.
            return CreateOpenedBoxInstance(tc, (uint)iBoxIndex, wAppID);
        }

        /// <summary>
        /// Opens the CryptoBox with the specified index.
        /// </summary>
        public Cryptobox OpenByIndex(int iBoxIndex)
        {
            ThreadContext tc = new ThreadContext();
            // 0 is passed as the application ID when none is given.
            try { OpenByIndexCore(tc, iBoxIndex, 0); } catch { tc.Dispose(); throw; }
            return CreateOpenedBoxInstance(tc, (uint)iBoxIndex, 0);
        }

        /// <summary>
        /// Opens the CryptoBox with the specified label and application ID.
        /// </summary>
        public Cryptobox OpenByLabel(byte[] label, ushort wAppID)
        {
            ThreadContext tc = new ThreadContext();
            try { OpenByLabelCore(tc, label, wAppID); } catch { tc.Dispose(); throw; }
            return CreateOpenedBoxInstance(tc, 0u, wAppID);
        }

        /// <summary>
        /// Opens the CryptoBox with the specified label and application ID.
        /// </summary>
        public Cryptobox OpenByLabel(string label, ushort wAppID)
        {
            // The label is ASCII-encoded, so characters outside ASCII become '?' bytes. A null
            // label throws before any native call.
            byte[] bytes = Encoding.ASCII.GetBytes(label);
            ThreadContext tc = new ThreadContext();
            try { OpenByLabelCore(tc, bytes, wAppID); } catch { tc.Dispose(); throw; }
            return CreateOpenedBoxInstance(tc, 0u, wAppID);
        }

        /// <summary>
        /// Opens the CryptoBox with the specified label.
        /// </summary>
        public Cryptobox OpenByLabel(byte[] label)
        {
            ThreadContext tc = new ThreadContext();
            try { OpenByLabelCore(tc, label, 0); } catch { tc.Dispose(); throw; }
            return CreateOpenedBoxInstance(tc, 0u, 0);
        }

        /// <summary>
        /// Opens the CryptoBox with the specified label.
        /// </summary>
        public Cryptobox OpenByLabel(string label)
        {
            byte[] bytes = Encoding.ASCII.GetBytes(label);
            ThreadContext tc = new ThreadContext();
            try { OpenByLabelCore(tc, bytes, 0); } catch { tc.Dispose(); throw; }
            return CreateOpenedBoxInstance(tc, 0u, 0);
        }

        /// <summary>
        /// Opens the CryptoBox with the specified license number and application ID.
        /// </summary>
        public Cryptobox OpenByName(int dwBoxName, ushort wAppID)
        {
            ThreadContext tc = new ThreadContext();
            // A negative licence number keeps its bit pattern when cast to uint.
            try { OpenByNameCore(tc, (uint)dwBoxName, wAppID); } catch { tc.Dispose(); throw; }
            return CreateOpenedBoxInstance(tc, 0u, wAppID);
        }

        /// <summary>
        /// Opens the CryptoBox with the specified license number.
        /// </summary>
        public Cryptobox OpenByName(int dwBoxName)
        {
            ThreadContext tc = new ThreadContext();
            try { OpenByNameCore(tc, (uint)dwBoxName, 0); } catch { tc.Dispose(); throw; }
            return CreateOpenedBoxInstance(tc, 0u, 0);
        }

        /// <summary>
        /// Creates an instance of the <see cref="CryptoboxManager"/> class.
        /// </summary>
        public CryptoboxManager()
        {
        }

        /// <summary>
        /// Releases the resources held by the manager.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
        }

        /// <summary>
        /// Releases the resources held by the manager.
        /// </summary>
        public void Dispose()
        {
            // SuppressFinalize is called after Dispose(true), so a finalizer is skipped only once
            // cleanup has completed.
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        /// <summary>
        /// Longest label, in bytes, that a box holds.
        /// </summary>
        internal const int MaxLabelLength = 16;

        /// <summary>
        /// Builds the box object for the session just opened on tc: a CBU2Cryptobox for a CBU2 box,
        /// else a Cryptobox. The box keeps tc. If its information cannot be read, the session is
        /// closed and tc ended.
        /// </summary>
        internal static Cryptobox CreateOpenedBoxInstance(ThreadContext tc, uint index, ushort wAppID)
        {
            if (tc.InvokeRequired)
            {
                try
                {
                    return (Cryptobox)tc.Invoke(new CreateOpenedBoxInstanceDeleg(CreateOpenedBoxInstance), new object[] { tc, index, wAppID });
                }
                catch
                {
                    tc.Dispose();
                    throw;
                }
            }
            Cryptobox box = new Cryptobox();
            try
            {
                box.ReadInfo();
                if (box.BoxType == BoxTypeInfo.CBU2)
                {
                    box = new CBU2Cryptobox();
                    box.ReadInfo();
                }
            }
            catch
            {
                NativeMethods.CBIOS_Close();
                NativeMethods.CBIOS_Disconnect();
                NativeMethods.CBIOS_Finish();
                throw;
            }
            box._tc = tc;
            box._index = (int)index;
            box._wAppID = wAppID;
            return box;
        }

        internal delegate Cryptobox CreateOpenedBoxInstanceDeleg(ThreadContext _tc, uint Index, ushort wAppID);
    }

    /// <summary>
    /// Manager for locally attached CryptoBoxes.
    /// </summary>
    public partial class LocalCBManager : CryptoboxManager
    {
        /// <summary>
        /// The handler is static, so subscriptions are shared by all managers and stay alive until
        /// removed. They keep subscriber objects reachable.
        /// </summary>
        private static CBIOSNotifyEventHandler CBIOSNotifyHandler;

        internal static void OnCBIOSNotify(CBIOSNotifyEventArgs e)
        {
            // The handler is read once, so a remove on another thread cannot leave it null between
            // the check and the call.
            CBIOSNotifyEventHandler handler = CBIOSNotifyHandler;
            if (handler != null)
            {
                handler(e);
            }
        }

        /// <summary>
        /// Occurs when a CryptoBox notification is received.
        /// </summary>
        public static event CBIOSNotifyEventHandler CBIOSNotify
        {
            add
            {
                // Delegate.Combine and Remove are not atomic here, so concurrent add and remove
                // calls can lose a subscription.
                CBIOSNotifyHandler = (CBIOSNotifyEventHandler)Delegate.Combine(CBIOSNotifyHandler, value);
            }
            remove
            {
                CBIOSNotifyHandler = (CBIOSNotifyEventHandler)Delegate.Remove(CBIOSNotifyHandler, value);
            }
        }

        /// <summary>
        /// The first local manager registers for box arrival and removal notifications, which
        /// raise CBIOSNotify; the last one released unregisters.
        /// </summary>
        public LocalCBManager()
        {
            if (System.Threading.Interlocked.Increment(ref NotifyRegistered) == 1)
            {
                CBIOSException.Verify(NativeMethods.CBIOS_RegisterNotify(NotifyCallback));
            }
            _registered = true;
        }

        private bool _registered;

        private static readonly NativeMethods.CBIOSNotifyCallback NotifyCallback =
            (count, type) => OnCBIOSNotify(new CBIOSNotifyEventArgs(count, (CBIOSBoxNotificationType)type));

        private void ReleaseResources()
        {
            if (_registered)
            {
                _registered = false;
                if (System.Threading.Interlocked.Decrement(ref NotifyRegistered) == 0)
                {
                    NativeMethods.CBIOS_UnregisterNotify();
                }
            }
        }

        private void ReleaseNativeResources()
        {
            ReleaseResources();
        }

        internal sealed override void OpenByLabelCore(ThreadContext tc, byte[] label, ushort wAppID)
        {
            if (tc.InvokeRequired)
            {
                tc.Invoke(new __tc_OpenByLabel_label_wAppID_deleg(OpenByLabelCore), new object[] { tc, label, wAppID });
                return;
            }
            if (label.Length > MaxLabelLength)
            {
                throw new CBIOSException((int)CBIOSErrorCode.CBIOS4NETERR_TO_LONG_LABEL);
            }
            CBIOSException.Verify(NativeMethods.CBIOS_Startup());
            CBIOSException.Verify(NativeMethods.CBIOS_OpenByLabel(label, (uint)label.Length, wAppID));
        }

        internal sealed override void OpenByNameCore(ThreadContext tc, uint dwBoxName, ushort wAppID)
        {
            if (tc.InvokeRequired)
            {
                tc.Invoke(new __tc_OpenByName_dwBoxName_wAppID_deleg(OpenByNameCore), new object[] { tc, dwBoxName, wAppID });
                return;
            }
            // Startup runs before every open, so each open also initialises the library first. A
            // failure in either step throws.
            CBIOSException.Verify(NativeMethods.CBIOS_Startup());
            CBIOSException.Verify(NativeMethods.CBIOS_OpenByName(dwBoxName, wAppID));
        }

        internal sealed override void OpenByIDCore(ThreadContext tc, ushort wAppID)
        {
            if (tc.InvokeRequired)
            {
                tc.Invoke(new __tc_OpenByID_wAppID_deleg(OpenByIDCore), new object[] { tc, wAppID });
                return;
            }
            CBIOSException.Verify(NativeMethods.CBIOS_Startup());
            CBIOSException.Verify(NativeMethods.CBIOS_OpenByApp(wAppID));
        }

        internal sealed override void OpenByIndexCore(ThreadContext tc, int iBoxIndex, ushort wAppID)
        {
            if (tc.InvokeRequired)
            {
                tc.Invoke(new __tc_OpenByIndex_iBoxIndex_wAppID_deleg(OpenByIndexCore), new object[] { tc, iBoxIndex, wAppID });
                return;
            }
            CBIOSException.Verify(NativeMethods.CBIOS_Startup());
            CBIOSException.Verify(NativeMethods.CBIOS_OpenByIndex(iBoxIndex, wAppID));
        }

        /// <summary>
        /// Releases the resources held by the manager.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            // Both paths release resources. The disposing flag is passed to the base so its own
            // cleanup can tell whether it is running from a finalizer.
            if (disposing)
            {
                try
                {
                    ReleaseResources();
                }
                finally
                {
                    base.Dispose(true);
                }
            }
            else
            {
                try
                {
                    ReleaseNativeResources();
                }
                finally
                {
                    base.Dispose(false);
                }
            }
        }

        internal static int NotifyRegistered = 0;
        private delegate void __tc_OpenByID_wAppID_deleg(ThreadContext tc, ushort wAppID);
        private delegate void __tc_OpenByIndex_iBoxIndex_wAppID_deleg(ThreadContext tc, int iBoxIndex, ushort wAppID);
        private delegate void __tc_OpenByLabel_label_wAppID_deleg(ThreadContext tc, byte[] label, ushort wAppID);
        private delegate void __tc_OpenByName_dwBoxName_wAppID_deleg(ThreadContext tc, uint dwBoxName, ushort wAppID);
    }

    /// <summary>
    /// Manager for CryptoBoxes attached to a network server.
    /// </summary>
    public partial class NetworkCBManager : CryptoboxManager
    {
        internal ThreadContext _tc;
        internal string _server;
        internal ushort _port;
        private bool _isConnected;

        /// <summary>
        /// Creates a manager with its own thread context, on which the library is started.
        /// </summary>
        public NetworkCBManager()
        {
            _tc = new ThreadContext();
            InitManager();
        }

        /// <summary>
        /// Connects the session of the calling thread to the server.
        /// </summary>
        internal static void ConnectCore(string server, ushort port)
        {
            CBIOSException.Verify(NativeMethods.CBIOS_Connect(server, port));
        }

        internal sealed override void OpenByLabelCore(ThreadContext tc, byte[] label, ushort wAppID)
        {
            if (tc.InvokeRequired)
            {
                tc.Invoke(new __tc_OpenByLabel_label_wAppID_deleg(OpenByLabelCore), new object[] { tc, label, wAppID });
                return;
            }
            if (label.Length > MaxLabelLength)
            {
                throw new CBIOSException((int)CBIOSErrorCode.CBIOS4NETERR_TO_LONG_LABEL);
            }
            CBIOSException.Verify(NativeMethods.CBIOS_Startup());
            ConnectCore(_server, _port);
            CBIOSException.Verify(NativeMethods.CBIOS_OpenByLabel(label, (uint)label.Length, wAppID));
        }

        private void InitManager()
        {
            if (_tc.InvokeRequired)
            {
                // Startup runs on the _tc thread, because native calls are bound to the thread
                // that made them. A result of CBIOSERR_NOT_INITIALIZED throws; other results are
                // accepted here.
                _tc.Invoke(new __tc_Init_deleg(InitManager), new object[0]);
            }
            else if (NativeMethods.CBIOS_Startup() == (uint)CBIOSErrorCode.CBIOSERR_NOT_INITIALIZED)
            {
                throw new CBIOSException((int)CBIOSErrorCode.CBIOSERR_NOT_INITIALIZED);
            }
        }

        private void FinalizeManager()
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Finalize_deleg(FinalizeManager), new object[0]);
                return;
            }
            // The connection is closed before the library is shut down. Calling Finish first would
            // leave the disconnect with no library to call.
            NativeMethods.CBIOS_Disconnect();
            NativeMethods.CBIOS_Finish();
        }

        internal sealed override void OpenByNameCore(ThreadContext tc, uint dwBoxName, ushort wAppID)
        {
            if (tc.InvokeRequired)
            {
                tc.Invoke(new __tc_OpenByName_dwBoxName_wAppID_deleg(OpenByNameCore), new object[] { tc, dwBoxName, wAppID });
                return;
            }
            CBIOSException.Verify(NativeMethods.CBIOS_Startup());
            // The stored server and port from the last Connect are used. Before any Connect,
            // _server is null and _port is 0.
            ConnectCore(_server, _port);
            CBIOSException.Verify(NativeMethods.CBIOS_OpenByName(dwBoxName, wAppID));
        }

        internal sealed override void OpenByIDCore(ThreadContext tc, ushort wAppID)
        {
            if (tc.InvokeRequired)
            {
                tc.Invoke(new __tc_OpenByID_wAppID_deleg(OpenByIDCore), new object[] { tc, wAppID });
                return;
            }
            CBIOSException.Verify(NativeMethods.CBIOS_Startup());
            ConnectCore(_server, _port);
            CBIOSException.Verify(NativeMethods.CBIOS_OpenByApp(wAppID));
        }

        internal sealed override void OpenByIndexCore(ThreadContext tc, int iBoxIndex, ushort wAppID)
        {
            if (tc.InvokeRequired)
            {
                tc.Invoke(new __tc_OpenByIndex_iBoxIndex_wAppID_deleg(OpenByIndexCore), new object[] { tc, iBoxIndex, wAppID });
                return;
            }
            CBIOSException.Verify(NativeMethods.CBIOS_Startup());
            ConnectCore(_server, _port);
            CBIOSException.Verify(NativeMethods.CBIOS_OpenByIndex(iBoxIndex, wAppID));
        }

        private void ReleaseResources()
        {
            // FinalizeManager itself uses _tc, so it runs only when there is a context.
            if (_tc != null)
            {
                FinalizeManager();
                _tc.Dispose();
            }
        }

        private void ReleaseNativeResources()
        {
            if (_tc != null)
            {
                FinalizeManager();
                _tc.Dispose();
            }
        }

        /// <summary>
        /// Scans for CryptoBoxes attached to the connected server.
        /// </summary>
        /// <returns>Handles of the found boxes.</returns>
        public override BoxHandle[] ScanBoxes()
        {
            if (_tc.InvokeRequired)
            {
                // This runs the scan on the _tc thread and returns its result unchanged.
                return (BoxHandle[])_tc.Invoke(new __tc_ScanBoxes_deleg(ScanBoxes), new object[0]);
            }
            int count = NativeMethods.CBIOS_ScanBoxes();
            if (count == -1)
            {
                throw new CBIOSException((int)CBIOSErrorCode.CBIOSERR_NOT_INITIALIZED);
            }
            BoxHandle[] boxes = new BoxHandle[count];
            for (int i = 1; i <= count; i++)
            {
                BoxHandle box = new BoxHandle(i);
                // Each handle keeps a reference to this manager so that later use of the handle
                // goes through the network connection.
                box._cbManager = this;
                boxes[i - 1] = box;
            }
            return boxes;
        }

        /// <summary>
        /// Sets the port used for network scanning.
        /// </summary>
        public ushort ScanPort
        {
            set
            {
                if (_tc.InvokeRequired)
                {
                    // The lambda re-enters the setter on the _tc thread. It is needed because a
                    // property setter cannot be the target of a method-group delegate.
                    _tc.Invoke(new __tc_ScanPortSet_deleg(v => ScanPort = v), new object[] { value });
                    return;
                }
                CBIOSException.Verify(NativeMethods.CBIOS_SetScanPort(value));
            }
        }

        /// <summary>
        /// Gets a value indicating whether the manager is connected to a server.
        /// </summary>
        public bool IsConnected
        {
            get { return _isConnected; }
        }

        /// <summary>
        /// Connects to the specified server.
        /// </summary>
        /// <param name="server">The server name, IP or DNS.</param>
        /// <param name="port">The server port.</param>
        public void Connect(string server, ushort port)
        {
            if (_tc.InvokeRequired)
            {
                // The connection is made on the _tc thread.
                _tc.Invoke(new ConnectCoreDeleg(ConnectCore), new object[] { server, port });
            }
            else
            {
                ConnectCore(server, port);
            }
            // The state is stored only after ConnectCore returns. If the connect throws, the
            // previous server, port and connected flag stay as they were.
            _server = server;
            _port = port;
            _isConnected = true;
        }

        /// <summary>
        /// Disconnects from the server.
        /// </summary>
        public void Disconnect()
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Disconnect_deleg(Disconnect), new object[0]);
                return;
            }
            CBIOSException.Verify(NativeMethods.CBIOS_Disconnect());
            // The flag is cleared only after a successful native disconnect. If the disconnect
            // fails, IsConnected stays true.
            _isConnected = false;
        }

        /// <summary>
        /// Scans the network for servers.
        /// </summary>
        /// <param name="dwScanTimeMs">The scan time in ms.</param>
        /// <returns>The found servers.</returns>
        public ServerInfo[] ScanNetwork(int dwScanTimeMs)
        {
            if (_tc.InvokeRequired)
            {
                return (ServerInfo[])_tc.Invoke(new __tc_ScanNetwork_deleg(ScanNetwork), new object[] { dwScanTimeMs });
            }
            // A negative scan time wraps to a large uint in this cast. The returned count sizes
            // the array directly.
            int count = NativeMethods.CBIOS_ScanNetwork((uint)dwScanTimeMs);
            ServerInfo[] servers = new ServerInfo[count];
            for (int i = 0; i < count; i++)
            {
                // Server indices are 1-based, as for box handles.
                servers[i] = new ServerInfo(i + 1);
            }
            return servers;
        }

        /// <summary>
        /// Releases the resources held by the manager.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                try
                {
                    ReleaseResources();
                }
                finally
                {
                    base.Dispose(true);
                }
            }
            else
            {
                try
                {
                    ReleaseNativeResources();
                }
                finally
                {
                    base.Dispose(false);
                }
            }
        }

        private delegate void ConnectCoreDeleg(string server, ushort port);
        private delegate bool __tc_CheckServerPasswd_deleg(byte[] srvPass);
        private delegate void __tc_Disconnect_deleg();
        private delegate void __tc_Finalize_deleg();
        private delegate int __tc_GetConnTimeout_deleg(byte[] srvPass);
        private delegate NETCBIOSKeepAliveParams __tc_GetKeepAliveParams_deleg(byte[] srvPass);
        private delegate NETCBIOSConnectionInfo[] __tc_GetSessionList_deleg();
        private delegate void __tc_Init_deleg();
        private delegate void __tc_OpenByID_wAppID_deleg(ThreadContext tc, ushort wAppID);
        private delegate void __tc_OpenByIndex_iBoxIndex_wAppID_deleg(ThreadContext tc, int iBoxIndex, ushort wAppID);
        private delegate void __tc_OpenByLabel_label_wAppID_deleg(ThreadContext tc, byte[] label, ushort wAppID);
        private delegate void __tc_OpenByName_dwBoxName_wAppID_deleg(ThreadContext tc, uint dwBoxName, ushort wAppID);
        private delegate void __tc_RestartServer_deleg(byte[] srvPass);
        private delegate BoxHandle[] __tc_ScanBoxes_deleg();
        private delegate ServerInfo[] __tc_ScanNetwork_deleg(int dwScanTimeMs);
        private delegate ushort __tc_ScanPortGet_deleg();
        private delegate void __tc_ScanPortSet_deleg(ushort value);
        private delegate void __tc_SetConnTimeout_deleg(int lTimeoutSec, byte[] srvPass);
        private delegate void __tc_SetKeepAliveParams_deleg(NETCBIOSKeepAliveParams @params, byte[] srvPass);
        private delegate void __tc_SetPort_deleg(ushort port, byte[] srvPass);
        private delegate void __tc_SetServerPasswd_deleg(byte[] oldPass, byte[] newPass);
        private delegate void __tc_StopServer_deleg(byte[] srvPass);
    }
}
