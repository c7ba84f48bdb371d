/*
 * Wraps native counter, check and memory objects so that every native call runs on the thread
 * behind the shared _tc context. Each public method first asks _tc.InvokeRequired. If it is true,
 * the method re-enters itself through _tc.Invoke, using a private delegate of the same signature
 * and the same arguments, so only the context's own thread reaches the TEOS_ call. Status codes of
 * changing calls go to CBIOSException.Verify, while the Verify methods turn a zero native status
 * into true. Parameterless Inc and Dec forward a step of one, and the memory overloads without an
 * offset use offset 0.
 */
using System.Runtime.InteropServices;

namespace CBIOS4NET
{
    public partial class DataObjectNumberOfDays : DataObject
    {
        /// <summary>
        /// Creates the data object with the given handle in the given RAM at the given offset.
        /// </summary>
        public DataObjectNumberOfDays(uint handle, RAM ram, uint offset) : base(handle, ram, DataObjectType.DONumberOfDays, offset)
        {
        }

        /// <summary>
        /// From a foreign thread the call is replayed on the context thread with the same day
        /// count, and this call returns once that one finishes. On the context thread the count
        /// goes to TEOS_DoInc for this object's handle.
        /// </summary>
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
        /// Delegate types matching the public signatures; Invoke needs a concrete delegate type to
        /// re-enter a method on the context thread.
        /// </summary>
        private delegate void __tc_Clear_deleg();
        private delegate void __tc_Dec_deleg(uint days);
        private delegate uint __tc_GetValue_deleg();
        private delegate void __tc_Inc_deleg(uint days);
        private delegate void __tc_SetValue_deleg(uint value);
        private delegate void __tc_Unlimited_deleg();
        [return: MarshalAs(UnmanagedType.U1)]
        private delegate bool __tc_Verify_deleg();

        /// <summary>
        /// Step of one: Inc() becomes Inc(1U), which passes 1 to TEOS_DoInc.
        /// </summary>
        public void Inc()
        {
            Inc(1U);
        }
        public void Dec()
        {
            Dec(1U);
        }

        /// <summary>
        /// Answers true only when TEOS_DoVerify returns 0 for this handle with all four extra
        /// arguments 0. Any other status yields false rather than going through
        /// CBIOSException.Verify.
        /// </summary>
        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool Verify()
        {
            if (_tc.InvokeRequired)
            {
                // Invoke returns the replayed call's result as object, so it is unboxed back to
                // bool.
                return (bool)_tc.Invoke(new __tc_Verify_deleg(this.Verify), new object[0]);
            }
            return (NativeMethods.TEOS_DoVerify(_handle, 0, 0, 0, 0) == 0);
        }

        /// <summary>
        /// Passes this handle with a second argument of 0 to TEOS_DoUnlimited, after marshalling
        /// onto the context thread when needed.
        /// </summary>
        public unsafe void Unlimited()
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Unlimited_deleg(this.Unlimited), new object[0]);
            }
            else
            {
                CBIOSException.Verify(NativeMethods.TEOS_DoUnlimited(_handle, 0));
            }
        }

        /// <summary>
        /// Same marshalling pattern as Unlimited, calling TEOS_DoClear with a second argument of 0.
        /// </summary>
        public unsafe void Clear()
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Clear_deleg(this.Clear), new object[0]);
            }
            else
            {
                CBIOSException.Verify(NativeMethods.TEOS_DoClear(_handle, 0));
            }
        }
    }
    public partial class DataObjectTimeAllowed : DataObject
    {
        /// <summary>
        /// Creates the data object with the given handle in the given RAM at the given offset.
        /// </summary>
        public DataObjectTimeAllowed(uint handle, RAM ram, uint offset) : base(handle, ram, DataObjectType.DOTimeAllowed, offset)
        {
        }

        /// <summary>
        /// Same pattern as the day counter, but the amount is a number of seconds passed unchanged
        /// to TEOS_DoInc.
        /// </summary>
        public unsafe void Inc(uint seconds)
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Inc_deleg(this.Inc), new object[] { seconds });
            }
            else
            {
                CBIOSException.Verify(NativeMethods.TEOS_DoInc(_handle, seconds));
            }
        }

        public unsafe void Dec(uint seconds)
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Dec_deleg(this.Dec), new object[] { seconds });
            }
            else
            {
                CBIOSException.Verify(NativeMethods.TEOS_DoDec(_handle, seconds));
            }
        }

        private delegate void __tc_Clear_deleg();
        private delegate void __tc_Dec_deleg(uint seconds);
        private delegate uint __tc_GetValue_deleg();
        private delegate void __tc_Inc_deleg(uint seconds);
        private delegate void __tc_SetValue_deleg(uint value);
        private delegate void __tc_Unlimited_deleg();
        [return: MarshalAs(UnmanagedType.U1)]
        private delegate bool __tc_Verify_deleg(uint seconds);

        public void Inc()
        {
            Inc(1U);
        }
        public void Dec()
        {
            Dec(1U);
        }

        public unsafe void Unlimited()
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Unlimited_deleg(this.Unlimited), new object[0]);
            }
            else
            {
                CBIOSException.Verify(NativeMethods.TEOS_DoUnlimited(_handle, 0));
            }
        }

        public unsafe void Clear()
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Clear_deleg(this.Clear), new object[0]);
            }
            else
            {
                CBIOSException.Verify(NativeMethods.TEOS_DoClear(_handle, 0));
            }
        }
    }
    public partial class DataObjectRunCounter : DataObject
    {
        /// <summary>
        /// Creates the data object with the given handle in the given RAM at the given offset.
        /// </summary>
        public DataObjectRunCounter(uint handle, RAM ram, uint offset) : base(handle, ram, DataObjectType.DORunCounter, offset)
        {
        }

        /// <summary>
        /// Run counter increment: counter is the amount added, so Inc(5) passes 5 to TEOS_DoInc in
        /// one native call.
        /// </summary>
        public unsafe void Inc(uint counter)
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Inc_deleg(this.Inc), new object[] { counter });
            }
            else
            {
                CBIOSException.Verify(NativeMethods.TEOS_DoInc(_handle, counter));
            }
        }

        public unsafe void Dec(uint counter)
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Dec_deleg(this.Dec), new object[] { counter });
            }
            else
            {
                CBIOSException.Verify(NativeMethods.TEOS_DoDec(_handle, counter));
            }
        }

        private delegate void __tc_Clear_deleg();
        private delegate void __tc_Dec_deleg(uint counter);
        private delegate uint __tc_GetValue_deleg();
        private delegate void __tc_Inc_deleg(uint counter);
        private delegate void __tc_SetValue_deleg(uint value);
        private delegate void __tc_Unlimited_deleg();

        public void Inc()
        {
            Inc(1U);
        }
        public void Dec()
        {
            Dec(1U);
        }

        public unsafe void Unlimited()
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Unlimited_deleg(this.Unlimited), new object[0]);
            }
            else
            {
                CBIOSException.Verify(NativeMethods.TEOS_DoUnlimited(_handle, 0));
            }
        }

        public unsafe void Clear()
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_Clear_deleg(this.Clear), new object[0]);
            }
            else
            {
                CBIOSException.Verify(NativeMethods.TEOS_DoClear(_handle, 0));
            }
        }
    }
    /// <summary>
    /// Check object whose only operation is Verify, which is true when TEOS_DoVerify returns 0 for
    /// its handle.
    /// </summary>
    public class DataObjectAppCRC : DataObject
    {
        /// <summary>
        /// Creates the data object with the given handle in the given RAM at the given offset.
        /// </summary>
        public DataObjectAppCRC(uint handle, RAM ram, uint offset) : base(handle, ram, DataObjectType.DOAppCRC, offset)
        {
        }

        private delegate void __tc_SetHash_deleg(string value);
        [return: MarshalAs(UnmanagedType.U1)]
        private delegate bool __tc_Verify_deleg();

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool Verify()
        {
            if (_tc.InvokeRequired)
            {
                return (bool)_tc.Invoke(new __tc_Verify_deleg(this.Verify), new object[0]);
            }
            return (NativeMethods.TEOS_DoVerify(_handle, 0, 0, 0, 0) == 0);
        }
    }
    /// <summary>
    /// Same as DataObjectAppCRC, but built with the DOAppHash type; Verify follows the same
    /// zero-means-true rule.
    /// </summary>
    public class DataObjectAppNameHash : DataObject
    {
        /// <summary>
        /// Creates the data object with the given handle in the given RAM at the given offset.
        /// </summary>
        public DataObjectAppNameHash(uint handle, RAM ram, uint offset) : base(handle, ram, DataObjectType.DOAppHash, offset)
        {
        }

        private delegate void __tc_SetHash_deleg(string value);
        [return: MarshalAs(UnmanagedType.U1)]
        private delegate bool __tc_Verify_deleg();

        [return: MarshalAs(UnmanagedType.U1)]
        public unsafe bool Verify()
        {
            if (_tc.InvokeRequired)
            {
                return (bool)_tc.Invoke(new __tc_Verify_deleg(this.Verify), new object[0]);
            }
            return (NativeMethods.TEOS_DoVerify(_handle, 0, 0, 0, 0) == 0);
        }
    }
    public partial class DataObjectMemory : DataObject
    {
        /// <summary>
        /// Creates the data object with the given handle in the given RAM at the given offset.
        /// </summary>
        public DataObjectMemory(uint handle, RAM ram, uint offset) : base(handle, ram, DataObjectType.DOMemory, offset)
        {
        }

        /// <summary>
        /// Reads memSize bytes starting at offset.
        /// </summary>
        public byte[] GetMemory(uint memSize, uint offset)
        {
            // Arguments are boxed in delegate order, size then offset, so the replayed call reads
            // the same range.
            if (_tc.InvokeRequired)
            {
                return (byte[])_tc.Invoke(new __tc_GetMemory_deleg(this.GetMemory), new object[] { memSize, offset });
            }
            // The buffer has exactly memSize bytes and the native call is told that size. For
            // example, GetMemory(16, 4) returns 16 bytes read from offset 4, and memSize 0 yields
            // an empty array after the native call.
            byte[] data = new byte[memSize];
            CBIOSException.Verify(NativeMethods.TEOS_DoGetMemory(_handle, offset, data, memSize));
            return data;
        }

        /// <summary>
        /// Writes the whole array starting at offset.
        /// </summary>
        public void SetMemory(byte[] value, uint offset)
        {
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_SetMemory_deleg(this.SetMemory), new object[] { value, offset });
                // Without this return the foreign thread would also run the native write after the
                // replayed one.
                return;
            }
            // The length sent is the whole array, so a slice must be copied into its own array
            // first. A null array throws NullReferenceException here on the context thread.
            CBIOSException.Verify(NativeMethods.TEOS_DoSetMemory(_handle, offset, value, (uint)value.Length));
        }

        private delegate byte[] __tc_GetMemory_deleg(uint size, uint offset);
        private delegate void __tc_SetMemory_deleg(byte[] value, uint offset);

        /// <summary>
        /// Reads from the start of the object: GetMemory(8) is GetMemory(8, 0).
        /// </summary>
        public byte[] GetMemory(uint memSize)
        {
            return GetMemory(memSize, 0);
        }
        /// <summary>
        /// Writes from the start of the object, covering value.Length bytes.
        /// </summary>
        public void SetMemory(byte[] value)
        {
            SetMemory(value, 0);
        }
    }
}
