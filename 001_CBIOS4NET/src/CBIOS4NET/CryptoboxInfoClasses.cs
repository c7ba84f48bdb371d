using System;
using System.Collections.Generic;


namespace CBIOS4NET
{
    /// <summary>
    /// List of known network scanning parameters.
    /// </summary>
    /// <seealso cref="ServerInfo"/>
    public partial class ServerInfo
    {
        /// <summary>
        /// The value may be a server name, an IP address or a DNS name.
        /// </summary>
        private string _name;       //server name, IP or DNS
        private UInt16 _ScanPort;   //port to connect to 
        /// <summary>
        /// A value of -1 means the server did not report a count, so callers must not use it as an
        /// array size.
        /// </summary>
        private Int32 _boxCount;  //number of boxes attached

        /// <summary>
        /// Gets the network server name.
        /// </summary>
        public virtual string Name { get { return _name; } }
        /// <summary>
        /// Gets server listening port number
        /// </summary>
        public virtual UInt16 ScanPort { get { return _ScanPort; } }
        /// <summary>
        /// Gets number of attached boxes (-1 - WinExe v3.3 or older)
        /// </summary>
        public virtual Int32 BoxCount { get { return _boxCount; } }

        /// <summary>
        /// Reads the server at a 1-based index of the last network scan of the calling thread.
        /// </summary>
        internal ServerInfo(int index)
        {
            System.Text.StringBuilder name = new System.Text.StringBuilder(256);
            CBIOSException.Verify(NativeMethods.CBIOS_GetServerInfo(index, name, (uint)name.Capacity, out _ScanPort, out _boxCount));
            _name = name.ToString();
        }
    }
    /// <summary>
    /// CryptoBox session parameters.
    /// </summary>
    /// <seealso cref="NetworkCBManager.SetKeepAliveParams"/>
    /// <seealso cref="NetworkCBManager.GetKeepAliveParams"/>
    /// <seealso cref="NetworkCBManager.RestartServer"/>
    /// <seealso cref="NetworkCBManager.StopServer"/>
    public sealed class NETCBIOSConnectionInfo
    {
        private UInt32 _dwHandle;
        private UInt32 _dwBoxName;
        private UInt16 _wAppID;
        private bool _isLicenceLocked;
        private UInt32 _timeout;
        private string _userComputerName;
        private string _userAppFileName;

        /// <summary>
        /// This is internal, so instances come only from this library, built from native session
        /// data. All fields are read-only afterwards.
        /// </summary>
        internal NETCBIOSConnectionInfo(uint dwHandle, uint dwBoxName, ushort wAppID, bool isLicenceLocked, uint timeout, string userComputerName, string userAppFileName)
        {
            _dwHandle = dwHandle;
            _dwBoxName = dwBoxName;
            _wAppID = wAppID;
            _isLicenceLocked = isLicenceLocked;
            // The native side reports this as milliseconds since the box was last active.
            _timeout = timeout;
            _userComputerName = userComputerName;
            _userAppFileName = userAppFileName;
        }


        /// <summary>
        /// CryptoBox handle.
        /// </summary>
        public uint Handle { get { return _dwHandle; } }
        /// <summary>
        /// License number.
        /// </summary>
        public uint BoxName { get { return _dwBoxName; } }
        /// <summary>
        /// Application ID.
        /// </summary>
        public ushort AppId { get { return _wAppID; } }
        /// <summary>
        /// CryptoBox LPT- port resource lock state. This flag is set when a CryptoBox is opened as local CryptoBox. True is returned if CryptoBox is locked (locking is done by OS).
        /// </summary>
        public bool IsLicenceLocked { get { return _isLicenceLocked; } }
        /// <summary>
        /// Time interval (in milliseconds) from the last occasion when CryptoBox was active.
        /// </summary>
        public uint Timeout { get { return _timeout; } }
        /// <summary>
        /// Gets the name of the client computer.
        /// </summary>
        public string UserComputerName { get { return _userComputerName; } }
        /// <summary>
        /// Gets the name of the client application, which opened the connection.
        /// </summary>
        public string UserAppFileName { get { return _userAppFileName; } }
    }
    /// <summary>
    /// Network connection keep-alive parameters.
    /// </summary>
    public sealed class NETCBIOSKeepAliveParams
    {
        /// <summary>
        /// The scan rate is in milliseconds but the timeout is in seconds. Mixing the two units
        /// gives values off by a factor of 1000.
        /// </summary>
        private uint _scanRateMSec;
        private int _timeoutSec;

        /// <summary>
        /// Initializes a new instance of the <see cref="NETCBIOSKeepAliveParams"/> class with the specified parameters.
        /// </summary>
        /// <param name="scanRateMSec">The scan rate in ms.</param>
        /// <param name="timeoutSec">Connection timeout in seconds.</param>
        /// <seealso cref="NetworkCBManager.SetKeepAliveParams"/>
        /// <seealso cref="NetworkCBManager.GetKeepAliveParams"/>
        public NETCBIOSKeepAliveParams(uint scanRateMSec, int timeoutSec)
        {
            _scanRateMSec = scanRateMSec;
            _timeoutSec = timeoutSec;
        }

        /// <summary>
        /// Gets or sets the scan rate in ms.
        /// </summary>
        public uint ScanRateMSec
        {
            get { return _scanRateMSec; }
            set { _scanRateMSec = value; }
        }

        /// <summary>
        /// Gets or sets the connection timeout in seconds.
        /// </summary>
        public int TimeoutSec
        {
            get { return _timeoutSec; }
            set { _timeoutSec = value; }
        }
    }

    /// <summary>
    /// Holds information on CryptoBox notification events.
    /// </summary>
    /// <seealso cref="CBIOSNotifyEventHandler"/>
    /// <seealso cref="LocalCBManager.CBIOSNotify"/>
    public class CBIOSNotifyEventArgs : System.EventArgs
    {
        /// <summary>
        /// This is a snapshot of the pending count when the event was raised. It is not updated
        /// later.
        /// </summary>
        private int _notificationsCount;
        private CBIOSBoxNotificationType _type;

        /// <summary>
        /// Initializes a new instance of the <see cref="CBIOSNotifyEventArgs"/> class with specified number of notifications and event type.
        /// </summary>
        /// <param name="notificationsCount">Number of notifications pending for the moment.</param>
        /// <param name="type">The notification type code.</param>
        public CBIOSNotifyEventArgs(int notificationsCount, CBIOSBoxNotificationType type)
        {
            _notificationsCount = notificationsCount;
            _type = type;
        }

        /// <summary>
        /// Gets the number of notifications pending for the moment.
        /// </summary>
        /// <value>The number of notifications.</value>
        public int NotificationsCount { get { return _notificationsCount; } }
        /// <summary>
        /// Gets the notification type.
        /// </summary>
        public CBIOSBoxNotificationType NotificationType { get { return _type; } }
    }
}
