/*
 * Groups data objects and, while connected to an opened box, mirrors each one as a native
 * reference. Connect takes the box's thread context, app id and RAM sizes, and creates a reference
 * for each object already listed. While connected, Add and Remove create or delete one reference
 * at once, while Clear and Disconnect drop all native references. Calls that touch native state
 * are replayed on the _tc thread when made from elsewhere. The managed list survives Disconnect,
 * so a later Connect recreates the same references, and Save serialises the current native
 * reference map.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.ComponentModel;

namespace CBIOS4NET
{
    public class Partition : AppInfo, ICollection<DataObject>, IDisposable 
    {
        /// <summary>
        /// Set only by a successful Connect and cleared by Disconnect; Add, Remove and Clear touch
        /// native references only while it is true.
        /// </summary>
        internal bool _isConnected;
        /// <summary>
        /// Comes from the box on Connect and stays null until then. Disconnect, Save and
        /// TransactionMark dereference it without a check, so these members require Connect to have
        /// run first.
        /// </summary>
        internal ThreadContext _tc;
        internal List<DataObject> _DOList;

        #region Constructor
        public Partition() : base(0,0,0,0)
        {
            _isConnected = false;
            _DOList = new List<DataObject>();
        }
        #endregion


        #region Reference counting management
        
        private delegate void __tc_Disconnect_deleg();
        /// <summary>
        /// Zeroes the app id and RAM values and clears every native reference, but keeps the
        /// objects in the list along with their _tc values.
        /// </summary>
        public void Disconnect()
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Disconnect_deleg(Disconnect), new object[0]);
                return;
            }
            _appId = 0;
            _ram1 = 0;
            _ram2 = 0;
            _ram3 = 0;
            CBIOSException.Verify(NativeMethods.TEOS_DoClearReferences());
            _isConnected = false;
        }
        
        private delegate void __tc_Add_deleg(DataObject item);
        /// <summary>
        /// While connected, the object gets the partition's context and a native reference before
        /// it is listed, and if the status check in CreateRef throws, the object is not listed.
        /// While disconnected it is only listed, and Connect creates its reference later.
        /// </summary>
        public virtual void Add(DataObject item)
        {
            if (_isConnected)
            {
                if (_tc.InvokeRequired)
                {
                    _tc.Invoke(new __tc_Add_deleg(Add), new object[] { item });
                    return;
                }
                item._tc = _tc;
                CreateRef(item);
            }
            _DOList.Add(item);
        }

        private delegate void __tc_Clear_deleg();
        public virtual void Clear()
        {
            if (_isConnected)
            {
                if (_tc.InvokeRequired)
                {
                    _tc.Invoke(new __tc_Clear_deleg(Clear), new object[0]);
                    return;
                }
                CBIOSException.Verify(NativeMethods.TEOS_DoClearReferences());
            }
            _DOList.Clear();
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Contains(DataObject item)
        {
            return _DOList.Contains(item);
        }

        public virtual void CopyTo(DataObject[] array, int arrayIndex)
        {
            _DOList.CopyTo(array, arrayIndex);
        }

        public virtual int Count
        {
            get
            {
                return _DOList.Count;
            }
        }

        public virtual bool IsReadOnly
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                // Add, Remove and Clear accept changes whether connected or not.
                return false;
            }
        }

        [return: MarshalAs(UnmanagedType.U1)]
        private delegate bool __tc_Remove_deleg(DataObject item);
        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Remove(DataObject item)
        {
            if (_isConnected)
            {
                if (_tc.InvokeRequired)
                {
                    return (bool)_tc.Invoke(new __tc_Remove_deleg(Remove), new object[] { item });
                }
                // A nonzero status from deleting the native reference returns false and leaves the
                // object listed and attached to the context.
                if (NativeMethods.TEOS_DoDeleteReference(item._handle) != 0)
                    return false;
                item._tc = null;
            }
            return _DOList.Remove(item);
        }

        public virtual IEnumerator<DataObject> GetEnumerator()
        {
            return _DOList.GetEnumerator();
        }

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }
        /// <summary>
        /// Registers the object's handle, type, RAM and offset with the native layer, then assigns
        /// Name to itself so the Name setter runs once the reference exists.
        /// </summary>
        private void CreateRef(DataObject item)
        {
            CBIOSException.Verify(NativeMethods.TEOS_DoCreateReference(item._handle, (uint)item._type, (uint)item._ram, item._offset, 0));
            item.Name = item.Name;
        }

        #endregion

        #region Connect/disconnect
        [return: MarshalAs(UnmanagedType.U1)]
        private delegate bool __tc_Connect_deleg(Cryptobox box);

        /// <summary>
        /// Connects the partition to the application area of a box opened with an application id:
        /// the partition takes the box's thread context, its app id and RAM sizes, and creates a
        /// native reference for every listed object. Returns false when already connected.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public bool Connect(Cryptobox box)
        {
            // A box without a thread context, or one opened read-only, is refused with
            // CBIOS4NETERR_APP_NOT_OPENED before any marshalling.
            if (box._tc == null || box.ReadOnly)
                throw new CBIOSException((int)CBIOSErrorCode.CBIOS4NETERR_APP_NOT_OPENED);
            if (box._tc.InvokeRequired)
            {
                return (bool)box._tc.Invoke(new __tc_Connect_deleg(Connect), new object[] { box });
            }
            // Checked on the context thread, so a second Connect returns false without touching
            // the stored values.
            if (_isConnected)
                return false;
            BoxRAMSize size = box.MemorySize;
            _tc = box._tc;
            _appId = box._wAppID;
            _ram1 = (ushort)size.RAM1;
            _ram2 = (ushort)size.RAM2;
            _ram3 = (ushort)size.RAM3;
            // Every listed object, including ones added while disconnected, is attached to the
            // context and registered. The flag is set only after all of them succeed.
            foreach (DataObject item in _DOList)
            {
                item._tc = _tc;
                CreateRef(item);
            }
            _isConnected = true;
            return true;
        }
        #endregion

        #region Save/load
        private delegate void __tc_Load_deleg(byte[] source);

        private delegate byte[] __tc_Save_deleg();

        /// <summary>
        /// Serialises the native reference map of the connected partition.
        /// </summary>
        public byte[] Save()
        {
            if (_tc.InvokeRequired)
            {
                return (byte[])_tc.Invoke(new __tc_Save_deleg(Save), new object[0]);
            }
            // Two-call size protocol: a null buffer asks for the map size in size, then a buffer
            // of exactly that size is filled.
            uint size = 0;
            CBIOSException.Verify(NativeMethods.TEOS_DoSaveReferences(null, ref size));
            byte[] map = new byte[size];
            CBIOSException.Verify(NativeMethods.TEOS_DoSaveReferences(map, ref size));
            return map;
        }
        #endregion

        #region Transaction mark support
        private delegate uint __tc_GetTransactionMark_deleg();
        public uint TransactionMark
        {
            set
            {
                if (_tc.InvokeRequired)
                {
                    // The lambda re-enters this setter on the context thread with the boxed mark.
                    _tc.Invoke(new __tc_SetTransactionMark_deleg(mark => TransactionMark = mark), new object[] { value });
                    return;
                }
                CBIOSException.Verify(NativeMethods.CBIOS_SetTransactionMark(value));
            }
        }
        private delegate void __tc_SetTransactionMark_deleg(uint value);
        #endregion




        #region IDisposable Members

        /// <summary>
        /// Both the disposing path and ReleaseOnFinalize disconnect only when connected and the
        /// captured context is non-null and still valid; otherwise nothing native is called.
        /// </summary>
        protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                if (_isConnected)
                {
                    ThreadContext context = _tc;
                    if ((null != context) && context.IsValid)
                         Disconnect();
                }
            }
            else
            {
                ReleaseOnFinalize();
            }
        }
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }

        public bool IsConnected
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get
            {
                return _isConnected;
            }
        }
        #endregion
        #region Finalization support

        private void ReleaseOnFinalize()
        {
            if (_isConnected)
            {
                ThreadContext context = _tc;
                if ((null != context) && context.IsValid)
                    Disconnect();
        }
    }
        #endregion

        #region Indexers

        /// <summary>
        /// Linear search by _name with ordinal string equality. The first match wins when names
        /// repeat, and no match throws KeyNotFoundException.
        /// </summary>
        public DataObject this[string name]
        {
            get
            {
                for(int i = 0; i < _DOList.Count; i++)
                {
                    if (_DOList[i]._name == name)
                       return _DOList[i];
                }
                throw new KeyNotFoundException();
            }
        }
        public DataObject this[int index]
        {
            get
            {
                return _DOList[index];
            }
        }

        #endregion
    }
}
