using System;
using System.Runtime.InteropServices;

namespace CBIOS4NET
{
    /// <summary>
    /// CryptoBox-U2 AES key information.
    /// </summary>
    /// 
    /// <seealso cref="CBU2Cryptobox.SetKeyAES"/>
    /// <seealso cref="CBU2Cryptobox.GetKeyInfoAES"/>
    public class CBU2AESKeyInfo
    {
        private UInt32 _len;
        private CBU2KeyAccess _access;

        /// <summary>
        /// Initializes a new instance of the <see cref="CBU2AESKeyInfo"/> class.
        /// </summary>
        /// <param name="length">The length of the key in bytes.</param>
        /// <param name="access">The access rights for the key.</param>
        public CBU2AESKeyInfo(UInt32 length, CBU2KeyAccess access)
        {
            Length = length;
            Access = access;
        }

        /// <summary>
        /// Creates an instance of the <see cref="CBU2AESKeyInfo"/> class.
        /// </summary>
        public CBU2AESKeyInfo()
        {
        }

        /// <summary>
        /// Gets the length of the key in bytes.
        /// </summary>
        public virtual UInt32 Length
        {
            get
            {
                return _len;
            }
            set
            {
                _len = value;
            }
        }

        /// <summary>
        /// Gets the access rights for the key.
        /// </summary>
        public virtual CBU2KeyAccess Access
        {
            get
            {
                return _access;
            }
            set
            {
                _access = value;
            }
        }
    }

    /// <summary>
    /// CryptoBox-U2 AES key.
    /// </summary>
    /// 
    /// <seealso cref="CBU2Cryptobox.SetKeyAES"/>
    /// <seealso cref="CBU2Cryptobox.GetKeyInfoAES"/>
    public class CBU2AESKey
    {
        private byte[] _key;

        /// <summary>
        /// Initializes a new instance of the <see cref="CBU2AESKey"/> class with specified key value.
        /// </summary>
        /// <param name="key">The byte array containing the key value.</param>
        public CBU2AESKey(byte[] key)
        {
            Key = key;
        }

        /// <summary>
        /// Creates an instance of the <see cref="CBU2AESKey"/> class.
        /// </summary>
        public CBU2AESKey()
        {
        }

        /// <summary>
        /// Gets or sets the key value.
        /// </summary>
        /// <value>The key value.</value>
        public virtual byte[] Key
        {
            get
            {
                return _key;
            }
            set
            {
                _key = value;
            }
        }
    }

    /// <summary>
    /// CryptoBox-U2 RSA key information.
    /// </summary>
    /// 
    /// <seealso cref="CBU2Cryptobox.SetKeyRSA"/>
    /// <seealso cref="CBU2Cryptobox.GetKeyInfoRSA"/>
    public class CBU2RSAKeyInfo
    {
        private UInt32 _bits;
        private CBU2KeyAccess _access;

        /// <summary>
        /// Initializes a new instance of the <see cref="CBU2RSAKeyInfo"/> class.
        /// </summary>
        /// <param name="bits">The length of the key in bits.</param>
        /// <param name="access">The access rights for the key.</param>
        public CBU2RSAKeyInfo(UInt32 bits, CBU2KeyAccess access)
        {
            Bits = bits;
            Access = access;
        }

        /// <summary>
        /// Creates an instance of the <see cref="CBU2RSAKeyInfo"/> class.
        /// </summary>
        public CBU2RSAKeyInfo()
        {
        }

        /// <summary>
        /// Gets or sets the length of the key in bits.
        /// </summary>
        /// <value>The length of the key in bits.</value>
        public virtual UInt32 Bits
        {
            get
            {
                return _bits;
            }
            set
            {
                _bits = value;
            }
        }

        /// <summary>
        /// Gets the access rights for the key.
        /// </summary>
        /// <value>The key access rights.</value>
        public virtual CBU2KeyAccess Access
        {
            get
            {
                return _access;
            }
            set
            {
                _access = value;
            }
        }
    }

    /// <summary>
    /// CryptoBox-U2 RSA key.
    /// </summary>
    /// 
    /// <seealso cref="CBU2Cryptobox.SetKeyRSA"/>
    /// <seealso cref="CBU2Cryptobox.GetKeyInfoRSA"/>
    /// 
    /// <remarks>
    /// Assymetric algorithms like RSA can be used to encrypt relatively small sets of data solely. Refer to RSA standards for more information. They are typically used to encrypt AES keys and other small data (about 180 bytes is a maximum for 1024-bit RSA).
    /// If D exponent is not sed while performing a SetKeyRSA() operation, CryptoBox assumes that the key is a public one. In latter case only Modulus should be set and Exponent will be overwritten into 01 00 001 bytes.
    /// </remarks>
    public class CBU2RSAKey
    {
        private Byte[] _modulus;
        private Byte[] _exponent;

        /// <summary>
        /// Initializes a new instance of the <see cref="CBU2RSAKey"/> class with the specified RSA key.
        /// </summary>
        /// <param name="RSAKeys">The RSA key structure.</param>
        public CBU2RSAKey(System.Security.Cryptography.RSAParameters RSAKeys)
        {
            // The modulus is cloned, so later changes to the caller's RSAParameters do not reach
            // this key. A null Modulus throws here.
            _modulus = (byte[])RSAKeys.Modulus.Clone();

            // Only a non-null D counts as a private key. A parameter set with just Modulus and
            // Exponent takes the public branch.
            if ((IsPrivateKey(RSAKeys)))
            {
                // The private exponent D is stored in the Exponent slot. That slot holds whichever
                // exponent goes to the box.
                _exponent = (byte[])RSAKeys.D.Clone();
            }
            else
            {
                // The public exponent is built as a big-endian buffer the same length as the
                // modulus. It is all zeros except for the last three bytes, 01 00 01.
                Byte[] tmp;
                // For a 1024-bit key the modulus is 128 bytes, so bytes 125, 126 and 127 are set
                // and bytes 0 to 124 stay zero. A modulus shorter than 3 bytes throws
                // IndexOutOfRangeException.
                int len = RSAKeys.Modulus.Length;
                tmp = new byte[len];
                // The field points at the same array as tmp, so the writes below fill the stored
                // exponent.
                _exponent = tmp;
                tmp[len - 3] = 0x01;
                tmp[len - 2] = 0x00;
                tmp[len - 1] = 0x01;
            }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="CBU2RSAKey"/> class with the specified RSA key modulus and exponent.
        /// </summary>
        /// <param name="modulus">The RSA key modulus.</param>
        /// <param name="exponent">The RSA key exponent.</param>
        public CBU2RSAKey(Byte[] modulus, Byte[] exponent)
        {
            // Both arrays are cloned, so the caller can reuse its buffers. A null modulus or
            // exponent throws NullReferenceException.
            _modulus = (byte[])modulus.Clone();
            _exponent = (byte[])exponent.Clone();
        }

        /// <summary>
        /// Gets or sets the RSA key modulus.
        /// </summary>
        /// <value>The RSA key modulus value.</value>
        public virtual Byte[] Modulus
        {
            get
            {
                return _modulus;
            }
            set
            {
                _modulus = value;
            }
        }

        /// <summary>
        /// Gets or sets the RSA key exponent.
        /// </summary>
        /// <value>The RSA key exponent.</value>
        public virtual Byte[] Exponent
        {
            get
            {
                return _exponent;
            }
            set
            {
                _exponent = value;
            }
        }

        /// <summary>
        /// Gets the RSA public key.
        /// </summary>
        /// <returns>The RSA public key value.</returns>
        /// <remarks>The method is useful when generating CryptoBox RSA keys. It reuses the created key information to extract public keys for usage in user applications.</remarks>
        public System.Security.Cryptography.RSAParameters GetPublicKey()
        {
            // The result carries only Modulus and Exponent. D, P, Q and the CRT fields stay null,
            // so it can be imported only as a public key.
            System.Security.Cryptography.RSAParameters RSAPublicKeys = new System.Security.Cryptography.RSAParameters();

            //create public key from private key
            byte[] Exponent = new byte[3];
            // The exponent is always the fixed 01 00 01 bytes, whatever Exponent holds. A stored
            // private D is never returned here.
            Exponent[0] = 0x01;
            Exponent[1] = 0x00;
            Exponent[2] = 0x01;

            RSAPublicKeys.Exponent = Exponent;
            // The modulus is cloned, so changing the returned parameters does not change this key.
            // This throws if Modulus has been set to null.
            RSAPublicKeys.Modulus = (byte[])_modulus.Clone();

            return RSAPublicKeys;
        }

        private bool IsPrivateKey(System.Security.Cryptography.RSAParameters RSAKeys)
        {
            return (RSAKeys.D != null);
        }
    }
    /// <summary>
    /// Represents CBU2 Cryptobox.
    /// </summary>
    public class CBU2Cryptobox : Cryptobox
    {
        /// <summary>
        /// Static RSA key changing lock function.
        /// </summary>
        /// <param name="dwKeyIndex">Key number (from 0 to 255).</param>
        /// <seealso cref="CBU2ExceptionCodes.CBU2_BAD_KEY_INDEX"/>
        /// <remarks>
        /// If static key is locked (this may be done only by using LockKeyRSA() method), it can not be changed. Only reading of static key value and its length is possible.
        /// 
        /// To lock the key one, for whom CBU2_KEY_AMMEND right is available, should pass CBU2_StaticKeyLockMask() to the SetKeyInfoRSA() method.
        /// </remarks>
        public void LockKeyRSA(System.UInt32 dwKeyIndex)
        {
            // Every native call is routed to the thread owned by _tc. When called from another
            // thread, the method re-enters itself there and returns without running the call
            // twice.
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_LockKeyRSA_deleg(LockKeyRSA), new object[] { dwKeyIndex });
                return;
            }
            // A non-zero native result is turned into a CBIOSException by Verify. A bad index is
            // reported this way, not by a managed check.
            CBIOSException.Verify(
                NativeMethods.CBIOS_CBU2_LockKeyRSA(dwKeyIndex)
            );
        }
        /// <summary>
        /// Static AES key changing lock function.
        /// </summary>
        /// <param name="dwKeyIndex">Key number (from 0 to 255).</param>
        /// <seealso cref="CBU2ExceptionCodes.CBU2_BAD_KEY_INDEX"/>
        /// <remarks>
        /// If static key is locked (this may be done only by using LockKeyAES() method), it can not be changed. Only reading of static key value and its length is possible.
        /// 
        /// To lock the key one, for whom CBU2_KEY_AMMEND right is available, should pass CBU2_StaticKeyLockMask() to the SetKeyInfoAES() method.
        /// </remarks>
        public void LockKeyAES(System.UInt32 dwKeyIndex)
        {
            // This marshals to the _tc thread in the same way as LockKeyRSA.
            if (_tc.InvokeRequired)
            {
                _tc.Invoke(new __tc_LockKeyAES_deleg(LockKeyAES), new object[] { dwKeyIndex });
                return;
            }
            CBIOSException.Verify(
                NativeMethods.CBIOS_CBU2_LockKeyAES(dwKeyIndex)
            );
        }
        /// <summary>
        /// These delegate types exist only to re-invoke the matching methods on the _tc thread.
        /// Their signatures must match the target methods exactly, or Invoke fails at run time.
        /// </summary>
        private delegate void __tc_LockKeyRSA_deleg(System.UInt32 dwKeyIndex);
        private delegate void __tc_LockKeyAES_deleg(System.UInt32 dwKeyIndex);
        private delegate byte[] __tc_CBU2_DecryptRSA_deleg(UInt32 dwKeyIndex, CBU2RSAKeyMode mode, byte[] data);
        private delegate byte[] __tc_CBU2_CryptAES_deleg(UInt32 dwKeyIndex, CBU2AESKeyMode mode, byte[] IV, byte[] data);
        private delegate byte[] __tc_CBU2_EncryptRSA_deleg(UInt32 dwKeyIndex, CBU2RSAKeyMode mode, byte[] data);
        private delegate CBU2AESKeyInfo __tc_GetKeyInfoAES_deleg(UInt32 dwKeyIndex);
        private delegate CBU2RSAKeyInfo __tc_GetKeyInfoRSA_deleg(UInt32 dwKeyIndex);
        private delegate void __tc_CBU2_SetKeyAES_deleg(UInt32 dwKeyIndex, CBU2AESKey pAESKey, CBU2AESKeyInfo pAESKeyInfo);
        private delegate void __tc_SetKeyInfoAES_deleg(UInt32 dwKeyIndex, CBU2AESKeyInfo pAESKeyInfo);
        private delegate void __tc_SetKeyInfoRSA_deleg(UInt32 dwKeyIndex, CBU2RSAKeyInfo pRSAKeyInfo);
        private delegate void __tc_CBU2_SetKeyRSA_deleg(UInt32 dwKeyIndex, CBU2RSAKey pRSAKeyPair, CBU2RSAKeyInfo pRSAKeyInfo);
    }

}
