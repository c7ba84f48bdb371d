/*
 * Declares the P/Invoke entry points and the blittable structs that the library's managed wrappers
 * use to talk to the two native libraries. Array arguments reach native code as bare pointers, so
 * each is paired with an explicit length. Outputs come back in one of three ways: through [Out]
 * arrays with a ref length, through out parameters, or through pointers to caller-owned structs.
 * Each struct's field order and sizes form its native layout, so they must not be reordered.
 * Native buffers come from AllocNative and go back through FreeNative.
 */
using System;
using System.Runtime.InteropServices;
using System.Text;
using CBIOS4NET.RFP;

namespace CBIOS4NET
{
    /// <summary>
    /// Calls into the native libraries: "cbios" (the licence-key library behind CBIOS_*, TEOS_* and
    /// RFP_*) and "smrxdp" (the file-encryption filter driver behind SMRX_DP_*). DWORD values are
    /// 32 bits wide on every platform. Every CBIOS_/TEOS_ call runs on the thread that opened the
    /// session.
    /// </summary>
    internal static unsafe class NativeMethods
    {
        /// <summary>
        /// The names carry no extension; the .NET runtime adds the platform's prefix and suffix
        /// when it resolves the library file.
        /// </summary>
        const string CBIOS = "cbios";
        const string SMRXDP = "smrxdp";

        /// <summary>
        /// Most calls return a uint status code. CBIOS_ScanBoxes and CBIOS_ScanNetwork are the
        /// exceptions and return an int.
        /// </summary>
        [DllImport(CBIOS)] internal static extern uint CBIOS_Startup();
        [DllImport(CBIOS)] internal static extern uint CBIOS_Finish();
        [DllImport(CBIOS)] internal static extern uint CBIOS_Connect([MarshalAs(UnmanagedType.LPStr)] string server, ushort port);
        [DllImport(CBIOS)] internal static extern uint CBIOS_Disconnect();
        [DllImport(CBIOS)] internal static extern int CBIOS_ScanBoxes();
        [DllImport(CBIOS)] internal static extern int CBIOS_ScanNetwork(uint dwScanTimeMs);
        /// <summary>
        /// A StringBuilder argument is marshalled as a writable buffer, so the caller must set its
        /// capacity before the call. The port and box count come back through out parameters.
        /// </summary>
        [DllImport(CBIOS)] internal static extern uint CBIOS_GetServerInfo(int index, StringBuilder name, uint nameSize, out ushort port, out int boxCount);
        [DllImport(CBIOS)] internal static extern uint CBIOS_SetScanPort(ushort port);
        /// <summary>
        /// The runtime passes a function pointer for this delegate to native code. Callers must
        /// keep the delegate object referenced for as long as it stays registered, or the garbage
        /// collector can collect it while native code still holds the pointer.
        /// </summary>
        [DllImport(CBIOS)] internal static extern uint CBIOS_RegisterNotify(CBIOSNotifyCallback callback);
        [DllImport(CBIOS)] internal static extern uint CBIOS_UnregisterNotify();
        [DllImport(CBIOS)] internal static extern uint CBIOS_OpenByIndex(int index, ushort wAppID);
        [DllImport(CBIOS)] internal static extern uint CBIOS_OpenByApp(ushort wAppID);
        [DllImport(CBIOS)] internal static extern uint CBIOS_OpenByName(uint dwBoxName, ushort wAppID);
        [DllImport(CBIOS)] internal static extern uint CBIOS_OpenByLabel(byte[] label, uint labelLength, ushort wAppID);
        [DllImport(CBIOS)] internal static extern uint CBIOS_Close();
        /// <summary>
        /// Native code writes through the raw pointer, so the struct must live at a fixed address
        /// for the call, for example a stack local.
        /// </summary>
        [DllImport(CBIOS)] internal static extern uint CBIOS_GetBoxInfo(CBIOS_BOX_INFO* info);
        [DllImport(CBIOS)] internal static extern uint CBIOS_CheckBox();
        [DllImport(CBIOS)] internal static extern uint CBIOS_LockBox();
        [DllImport(CBIOS)] internal static extern uint CBIOS_UnlockBox();
        [DllImport(CBIOS)] internal static extern uint CBIOS_LockLicence();
        [DllImport(CBIOS)] internal static extern uint CBIOS_ReleaseLicence();
        [DllImport(CBIOS)] internal static extern uint CBIOS_Logout();
        /// <summary>
        /// [Out] makes the marshaller copy what native code writes back into the managed array. The
        /// data and password lengths are separate arguments because only a pointer crosses the
        /// boundary.
        /// </summary>
        [DllImport(CBIOS)] internal static extern uint CBIOS_ReadRAM(uint ram, uint offset, [Out] byte[] data, uint size, byte[] password, uint passwordLength);
        [DllImport(CBIOS)] internal static extern uint CBIOS_WriteRAM(uint ram, uint offset, byte[] data, uint size, byte[] password, uint passwordLength);
        [DllImport(CBIOS)] internal static extern uint CBIOS_SetTransactionMark(uint mark);
        [DllImport(CBIOS)] internal static extern uint CBIOS_CBU2_LockKeyRSA(uint dwKeyIndex);
        [DllImport(CBIOS)] internal static extern uint CBIOS_CBU2_LockKeyAES(uint dwKeyIndex);

        [DllImport(CBIOS)] internal static extern uint TEOS_DoCreateReference(uint handle, uint doType, uint ram, uint offset, uint flags);
        [DllImport(CBIOS)] internal static extern uint TEOS_DoDeleteReference(uint handle);
        [DllImport(CBIOS)] internal static extern uint TEOS_DoClearReferences();
        [DllImport(CBIOS)] internal static extern uint TEOS_DoSetName(uint handle, [MarshalAs(UnmanagedType.LPStr)] string name);
        /// <summary>
        /// The size is passed by ref, so native code can both read it and overwrite it.
        /// </summary>
        [DllImport(CBIOS)] internal static extern uint TEOS_DoSaveReferences([Out] byte[] map, ref uint size);
        [DllImport(CBIOS)] internal static extern uint TEOS_DoVerify(uint handle, uint p1, uint p2, uint p3, uint p4);
        [DllImport(CBIOS)] internal static extern uint TEOS_DoUnlimited(uint handle, uint p1);
        [DllImport(CBIOS)] internal static extern uint TEOS_DoClear(uint handle, uint p1);
        [DllImport(CBIOS)] internal static extern uint TEOS_DoInc(uint handle, uint value);
        [DllImport(CBIOS)] internal static extern uint TEOS_DoDec(uint handle, uint value);
        [DllImport(CBIOS)] internal static extern uint TEOS_DoGetMemory(uint handle, uint offset, [Out] byte[] data, uint size);
        [DllImport(CBIOS)] internal static extern uint TEOS_DoSetMemory(uint handle, uint offset, byte[] data, uint size);

        /// <summary>
        /// The record and step arrays, the step data and the keys are each passed with their own
        /// count or length. The marshaller copies the [In] struct arrays to native code but not
        /// back, while the code buffer and its ref length carry the result out.
        /// </summary>
        [DllImport(CBIOS)] internal static extern uint RFP_MakeActivationCode(uint transactionMark, byte[] map, uint mapLength,
            [In] RFP_ACTIVATION_RECORD[] records, uint recordCount, [In] RFP_ACTIVATION_STEP[] steps, uint stepCount, byte[] stepData, uint stepDataLength,
            byte[] rsaUserPublic, uint rsaUserPublicLength, byte[] rsaDistribPrivate, uint rsaDistribPrivateLength,
            byte[] sessionKey, byte[] sessionIV, byte[] privateKey, byte[] privateIV, [Out] byte[] code, ref uint codeLength);
        [DllImport(CBIOS)] internal static extern uint RFP_MakeRequest(uint boxName, uint developerId, uint mask, uint userId, uint projectId, uint userParameter,
            byte[] password, uint passwordLength, [In] RFP_REQUEST_PARAM[] parameters, uint parameterCount, [Out] byte[] request, ref uint requestLength);
        /// <summary>
        /// Native code writes a request handle through hRequest and fills the caller-owned info
        /// struct. The handle has the same void* type that RFP_RequestFree takes.
        /// </summary>
        [DllImport(CBIOS)] internal static extern uint RFP_RequestLoad(byte[] data, uint length, byte[] rsaUserPublic, uint rsaUserPublicLength,
            byte[] rsaDistribPrivate, uint rsaDistribPrivateLength, void** hRequest, RFP_REQUEST_INFO* info);
        [DllImport(CBIOS)] internal static extern uint RFP_RequestFree(void* hRequest);

        /// <summary>
        /// The key is passed by pointer, so the struct and the memory its KeyValue points to must
        /// stay valid for the call. The filter handle comes back as an out uint, the same type that
        /// the suspend, resume and stop calls take.
        /// </summary>
        [DllImport(SMRXDP)] internal static extern uint SMRX_DP_StartFiltering(uint processId, [MarshalAs(UnmanagedType.LPStr)] string encryptedFile,
            [MarshalAs(UnmanagedType.LPStr)] string signatureFile, DataProtection.SMRX_DP_ENCR_KEY_INFO* key, uint timeout, out uint filterHandle);
        [DllImport(SMRXDP)] internal static extern uint SMRX_DP_SuspendFiltering(uint filterHandle, uint timeout);
        [DllImport(SMRXDP)] internal static extern uint SMRX_DP_ResumeFiltering(uint filterHandle);
        [DllImport(SMRXDP)] internal static extern uint SMRX_DP_StopFiltering(uint filterHandle, uint timeout);
        [DllImport(SMRXDP)] internal static extern uint SMRX_DP_SuspendAllFilters(uint processId);
        [DllImport(SMRXDP)] internal static extern uint SMRX_DP_ResumeAllFilters(uint processId);
        [DllImport(SMRXDP)] internal static extern uint SMRX_DP_StopAllFilters(uint processId);

        /// <summary>
        /// The callback is declared cdecl, so native code must call it with that convention.
        /// </summary>
        [UnmanagedFunctionPointer(CallingConvention.Cdecl)]
        internal delegate void CBIOSNotifyCallback(int notificationsCount, int type);

        /// <summary>
        /// Buffers handed to native code: AllocNative allocates them and FreeNative frees them.
        /// </summary>
        internal static void* AllocNative(uint size)
        {
            // The uint size is converted to int because AllocHGlobal takes an int. The returned
            // memory is not zeroed, and the garbage collector neither tracks nor frees it.
            return (void*)Marshal.AllocHGlobal((int)size);
        }

        /// <summary>
        /// Both overloads release memory with FreeHGlobal, so they only accept pointers that came
        /// from AllocNative or AllocHGlobal.
        /// </summary>
        internal static void FreeNative(byte* p)
        {
            Marshal.FreeHGlobal((IntPtr)p);
        }

        internal static void FreeNative(IntPtr p)
        {
            Marshal.FreeHGlobal(p);
        }
    }

    /// <summary>
    /// Native box information: type, versions, ids, model, the sizes of user memory and RAM1 to RAM5,
    /// and the label.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    internal unsafe struct CBIOS_BOX_INFO
    {
        /// <summary>
        /// All fields are 4-byte ints with sequential layout, so each field's offset is its index
        /// times 4. For example, Model sits at 28.
        /// </summary>
        public int Type;
        public int CBIOSVersion;
        public int DeveloperID;
        public int FirmwareHi;
        public int FirmwareLo;
        public int BoxName;
        public int Login;
        public int Model;
        public int MPI;
        public int AppPolicy;
        /// <summary>
        /// Fixed buffers are stored inline, which keeps the struct blittable for the pointer call.
        /// The label buffer's size is set by CryptoboxManager.MaxLabelLength, so changing that
        /// constant changes the struct's size.
        /// </summary>
        public fixed int RAMSize[6];
        public int LabelLength;
        public fixed byte Label[CryptoboxManager.MaxLabelLength];
    }

    /// <summary>
    /// Native RSA public key: bit count at 0, modulus at 4, exponent at 516 (1028 bytes).
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    internal unsafe struct CBIOS_RSA_PUBLIC_KEY
    {
        /// <summary>
        /// The arrays are always 512 bytes whatever the bit count says. Every field size is a
        /// multiple of 4, so sequential layout inserts no padding.
        /// </summary>
        public uint bits;
        public fixed byte modulus[512];
        public fixed byte exponent[512];
    }

    /// <summary>
    /// Native RSA private key: bits 0, modulus 4, public exponent 516, exponent 1028, two primes of
    /// 256 bytes at 1540, two prime exponents at 2052, coefficient at 2564 (2820 bytes).
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    internal unsafe struct CBIOS_RSA_PRIVATE_KEY
    {
        public uint bits;
        public fixed byte modulus[512];
        public fixed byte publicExponent[512];
        public fixed byte exponent[512];
        public fixed byte prime[512];
        public fixed byte primeExponent[512];
        public fixed byte coefficient[256];
    }

    namespace RFP
    {
        /// <summary>
        /// One activation record for the native builder. The Check sizes are 0xFFFFFFFF when not
        /// checked.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        internal struct RFP_ACTIVATION_RECORD
        {
            /// <summary>
            /// The record is ten uints, which makes it 40 bytes with no padding.
            /// </summary>
            public uint AppId;
            public uint Extended;
            public uint UpdateMode;
            public uint NewRAM1Size, NewRAM2Size, NewRAM3Size;
            public uint CheckRAM1Size, CheckRAM2Size, CheckRAM3Size;
            public uint StepCount;
        }

        /// <summary>
        /// One activation step; its payload is DataLength bytes at DataOffset of the step data.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        internal struct RFP_ACTIVATION_STEP
        {
            /// <summary>
            /// The step is eight uints, which makes it 32 bytes.
            /// </summary>
            public uint Handle;
            public uint DOType;
            public uint Action;
            public uint RAM;
            public uint Offset;
            public uint Parameter;
            public uint DataOffset;
            public uint DataLength;
        }

        [StructLayout(LayoutKind.Sequential)]
        internal unsafe struct RFP_REQUEST_PARAM
        {
            public _GUID Guid;
            public uint Encrypted;
            public uint Length;
            /// <summary>
            /// The pointer's width follows the process, 4 bytes in a 32-bit process and 8 in a
            /// 64-bit one, so this struct's size and Data offset differ between the two.
            /// </summary>
            public byte* Data;
        }

        /// <summary>
        /// The fields of a loaded request; Mask tells which of them the request carries.
        /// </summary>
        [StructLayout(LayoutKind.Sequential)]
        internal struct RFP_REQUEST_INFO
        {
            /// <summary>
            /// The info struct is five uints, which makes it 20 bytes.
            /// </summary>
            public uint Mask;
            public uint TransactionMark;
            public uint UserId;
            public uint ProjectId;
            public uint UserParameter;
        }
    }
}

namespace DataProtection
{
    /// <summary>
    /// Native encryption key description: type, length and a pointer to the key bytes.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    internal struct SMRX_DP_ENCR_KEY_INFO
    {
        public int KeyType;
        public int KeyLength;
        /// <summary>
        /// KeyValue is an unmanaged pointer that the marshaller does not manage. The memory it
        /// points to, for example from AllocNative, must outlive the call that uses it and be
        /// released with FreeNative.
        /// </summary>
        public IntPtr KeyValue;
    }
}
