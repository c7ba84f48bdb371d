using System;
using System.Runtime.InteropServices;
using CBIOS4NET;

namespace DataProtection
{
    /// <summary>
    /// Data Protection encryption key.
    /// </summary>
    /// 
    /// <seealso cref="DataProtection.Protector"/>
    /// 
    /// <remarks>
    /// Data Protection uses CBIOS core as an engine for certain operations (e.g. authentication) but rather targeted for license protection applications only.
    /// </remarks>
    public class DPEncryptionKey
    {
        private byte[] _keyValue;

        /// <summary>
        /// Initializes a new instance of the <see cref="DPEncryptionKey"/> class with specified encryption key value.
        /// </summary>
        /// <param name="keyValue">The encryption key value. Is is required to be 32 bytes in length.</param>
        public DPEncryptionKey(byte[] keyValue)
        {
            KeyValue = keyValue;
        }

        /// <summary>
        /// Gets the type of the encryption key. Currently, always returns DPEncryptionKeyType.RIJNDAEL_256_OFB.
        /// </summary>
        /// <value>The encryption key type.</value>
        public virtual DPEncryptionKeyType KeyType
        {
            get { return DPEncryptionKeyType.RIJNDAEL_256_OFB; }
        }
        /// <summary>
        /// Gets or sets the value of encryption key.
        /// </summary>
        /// <value>The encryption key value.</value>
        /// <exception cref="DSCode.DP_NO_VALUE"/>
        /// <remarks>The encryption key length is required to be 32 bytes.</remarks>
        public virtual byte[] KeyValue
        {
            get { return _keyValue; }
            set
            {
                // The key must be exactly 32 bytes, and null throws NullReferenceException. On
                // failure the old value is kept.
                if (value.Length != 32)
                {
                    throw new DPException(DSCode.DP_NO_VALUE);
                }
                // The array is stored without copying, so later changes by the caller change this
                // key.
                _keyValue = value;
            }
        }

        /// <summary>
        /// This writes the native struct through its fields: type, length and a pointer-sized
        /// buffer pointer.
        /// </summary>
        internal unsafe void Save(SMRX_DP_ENCR_KEY_INFO* key)
        {
            key->KeyType = (int)DPEncryptionKeyType.RIJNDAEL_256_OFB;
            key->KeyLength = _keyValue.Length;
            // The native buffer allocated here belongs to the struct until FreeMem releases it.
            // Each Save needs exactly one FreeMem.
            void* vp = NativeMethods.AllocNative((uint)_keyValue.Length);
            key->KeyValue = new IntPtr(vp);
            IntPtr p = new IntPtr(vp);
            Marshal.Copy(_keyValue, 0, p, _keyValue.Length);
        }
        internal unsafe static void FreeMem(SMRX_DP_ENCR_KEY_INFO* key)
        {
            // This frees the buffer from the pointer slot and zeroes the length. The pointer slot
            // itself is left as it was, so a second FreeMem on the same struct would free it
            // again.
            NativeMethods.FreeNative(key->KeyValue);
            key->KeyLength = 0;
        }
    }

    /// <summary>
    /// CryptoBox Data Protection engine.
    /// </summary>
    /// 
    /// <seealso cref="DPEncryptionKey"/>
    /// <seealso cref="DPDefenceLevel"/>
    /// <seealso cref="DPProtectionOptions"/>
    /// <seealso cref="DataProtection.DPUserId"/>
    /// <seealso cref="DataProtection.DPUser"/>
    /// <seealso cref="DataProtection.Protector"/>
    /// <seealso cref="DataProtection.User"/>
    /// 
    /// <remarks>
    /// Data Protection uses CBIOS core as an engine for certain operations (e.g. authentication) but rather targeted for license protection applications only.
    /// </remarks>
    public class DP
    {
        /// <summary>
        /// The constructor is private, so DP cannot be instantiated.
        /// </summary>
        private DP()
        {
        }
    }
}
