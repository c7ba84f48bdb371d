using System;

namespace CBIOS4NET
{
	/// <summary>
	/// CryptoBox device
	/// </summary>
	public unsafe partial class Cryptobox : BoxInfo, IDisposable
	{
		/// <summary>
		///   Finalize box (internal use only);
		/// </summary>
		void DisposeBox() 
		{
			FinalizeBox();
			ThreadContext t = _tc;
			if (t != null) t.Dispose();
		}

		void destructor() 
		{
			FinalizeBox();
			ThreadContext t = _tc;
			if (t != null) t.Dispose();
		}

		internal ushort _wAppID;

		internal int _index;

		internal bool _loggedIn;

		/// <summary>
		///   Check if CryptoBox instance is in read-only mode.
		/// </summary>
		/// <value>TRUE if CryptoBox instance is in read-only mode, else FALSE.</value>
		public virtual bool ReadOnly
		{
			// An application ID of 0 means the box was opened read-only.
			get 
			{
				return (_wAppID==0);
			}
		}

		/// <summary>
		///   Get CryptoBox label.
		/// </summary>
		/// <value>Byte array containing the label.</value>
		public virtual  byte[] Label
		{
			get 
			{
				return base.Label;
			}
		}

		/// <summary> returns <b>true</b> if a box is active--and ready to talk to.
		/// Returns <b>false</b> if the box isn't ready or not found.</summary>
		/// <returns> <b>true</b> or <b>false</b>
		/// </returns>
		public bool CheckBox()
		{
			// Every public operation forwards itself to the box's worker thread, because the
			// native session is tied to the thread that opened it.
			if (_tc.InvokeRequired)
			{
				object[] @params = new object[0];
				return (bool)_tc.Invoke(new __tc_CheckBox_deleg(CheckBox), @params);
			}

			UInt32 tck = NativeMethods.CBIOS_CheckBox();
			return tck == 0 ? true : false;
		}

		/// <summary>
		///   Read memory from an virtual memory.
		/// </summary>
		/// <param name="ram"><see cref="CBIOS4NET.RAM"/> to use.</param>
		/// <param name="offset">Offset.</param>
		/// <param name="size">Number of bytes to read. If size is 0 bytes will be read to end of virtual memory.</param>
		/// <returns>byte[] with the requested bytes.</returns>
		public byte[] ReadRAM(RAM ram,int offset,int size)
		{
			return ReadRAM(ram,offset,size,(string)null);
		}

		/// <summary>
		///   Write to an virtual memory.
		/// </summary>
		/// <param name="ram"><see cref="CBIOS4NET.RAM"/> to use.</param>
		/// <param name="data">Bytes to write.</param>
		/// <param name="offset">Offset where to start writing.</param>
		public void WriteRAM(RAM ram, byte[] data,int offset)
		{
			WriteRAM (ram,data,offset,(string)null);
		}

		/// <summary>
		///   Read memory from an virtual memory, with the password that protects it.
		/// </summary>
		/// <param name="ram"><see cref="CBIOS4NET.RAM"/> to use.</param>
		/// <param name="offset">Offset.</param>
		/// <param name="size">Number of bytes to read. If size is 0 bytes will be read to end of virtual memory.</param>
		/// <param name="password">Password, or null.</param>
		/// <returns>byte[] with the requested bytes.</returns>
		public byte[] ReadRAM(RAM ram,int offset,int size,string password)
		{
			if (_tc.InvokeRequired)
			{
				return (byte[])_tc.Invoke(new __tc_ReadRAM_deleg(ReadRAM), new object[] { ram, offset, size, password });
			}
			byte[] pw = PasswordBytes(password);
			if (size == 0)
			{
				BoxRAMSize mem = MemorySize;
				size = (ram == RAM.RAM1 ? mem.RAM1 : ram == RAM.RAM2 ? mem.RAM2 : mem.RAM3) - offset;
			}
			byte[] data = new byte[size];
			CBIOSException.Verify(NativeMethods.CBIOS_ReadRAM((uint)ram, (uint)offset, data, (uint)size, pw, pw == null ? 0u : (uint)pw.Length));
			return data;
		}

		/// <summary>
		///   Write to an virtual memory, with the password that protects it.
		/// </summary>
		/// <param name="ram"><see cref="CBIOS4NET.RAM"/> to use.</param>
		/// <param name="data">Bytes to write.</param>
		/// <param name="offset">Offset where to start writing.</param>
		/// <param name="password">Password, or null.</param>
		public void WriteRAM(RAM ram, byte[] data,int offset,string password)
		{
			if (_tc.InvokeRequired)
			{
				_tc.Invoke(new __tc_WriteRAM_deleg(WriteRAM), new object[] { ram, data, offset, password });
				return;
			}
			byte[] pw = PasswordBytes(password);
			CBIOSException.Verify(NativeMethods.CBIOS_WriteRAM((uint)ram, (uint)offset, data, (uint)data.Length, pw, pw == null ? 0u : (uint)pw.Length));
		}

		/// <summary>
		/// ASCII bytes of a password; a longer one than the box takes raises CBIOS4NETERR_TO_LONG_PASSWORD.
		/// </summary>
		internal static byte[] PasswordBytes(string password)
		{
			if (password == null)
				return null;
			if (password.Length > Helper.MaxPasswordLength)
				throw new CBIOSException((int)CBIOSErrorCode.CBIOS4NETERR_TO_LONG_PASSWORD);
			return System.Text.Encoding.ASCII.GetBytes(password);
		}

		/// <summary>
		///   Lock CryptoBox temporarily
		/// </summary>
		/// <returns>TRUE if locked successful, else FALSE.</returns>
		public bool Lock()
		{
			if (_tc.InvokeRequired)
			{
				return (bool)_tc.Invoke(new __tc_Lock_deleg(Lock), new object[0]);
			}

			// Any earlier lock is released first, so calling Lock twice does not fail. Only the
			// lock result decides the return value; unlock errors are ignored.
			NativeMethods.CBIOS_UnlockBox();
			return NativeMethods.CBIOS_LockBox() == 0;
		}

		/// <summary>
		///   Unlock temporarily locked CryptoBox.
		/// </summary>
		public void Unlock()
		{
			if (_tc.InvokeRequired)
			{
				_tc.Invoke(new __tc_Unlock_deleg(Unlock), new object[0]);
				return;
			}

			CBIOSException.Verify(NativeMethods.CBIOS_UnlockBox());
		}

		/// <summary>
		///   Logout of protected memory.
		/// </summary>
		public void Logout()
		{
			if (_tc.InvokeRequired)
			{
				_tc.Invoke(new __tc_Logout_deleg(Logout), new object[0]);
				return;
			}

			// The flag is cleared only after a successful logout, so FinalizeBox still logs out if
			// the native call threw.
			CBIOSException.Verify(NativeMethods.CBIOS_Logout());
			this._loggedIn=false;

		}

		/// <summary>
		///   Lock CryptoBox safe licence counter.
		/// </summary>
		public void LockLicence()
		{
			if (_tc.InvokeRequired)
			{
				object[] @params = new object[0];
				_tc.Invoke(new __tc_LockLicence_deleg(LockLicence), @params);
				return;
			}

			CBIOSException.Verify(NativeMethods.CBIOS_LockLicence());
		}

		/// <summary>
		///   Unlock CryptoBox safe licence counter
		/// </summary>
		public void UnlockLicence()
		{
			if (_tc.InvokeRequired)
			{
				object[] @params = new object[0];
				_tc.Invoke(new __tc_UnlockLicence_deleg(UnlockLicence), @params);
				return;
			}

			CBIOSException.Verify(NativeMethods.CBIOS_ReleaseLicence());
		}

		/// <summary>Calculate key random pool size.</summary>
		/// <param name="keyBits">Rsa key lenght in bits.</param>
		public static UInt32 GetRandomPoolSize(UInt32 keyBits)
		{
			// Rounds the bit count up to whole 32-bit words, 4 bytes each, plus 4 bytes; e.g. 1024
			// bits: 32 words * 4 + 4 = 132 bytes.
			return ((keyBits + 31) >> 5) * 4 + 4;
		}


		/// <summary>
		/// Shutdown order is logout (only when logged in), close, disconnect, finish. Return codes
		/// are ignored so every step still runs.
		/// </summary>
		void FinalizeBox()
		{
			if (_tc.InvokeRequired)
			{
				_tc.Invoke(new __tc_FinalizeBox_deleg(FinalizeBox), new object[0]);
				return;
			}

			//logout and close the device
			if(_loggedIn)
				NativeMethods.CBIOS_Logout();

			NativeMethods.CBIOS_Close();

			NativeMethods.CBIOS_Disconnect();

			NativeMethods.CBIOS_Finish();
		}

		/// <summary> Dispose methode </summary> 
		/// <param name="why">= TRUE --> from Dispose(void)</param>
		protected virtual void Dispose(bool why) 
		{
			// An explicit Dispose tears down the box and then stops the worker thread; that order
			// lets FinalizeBox still be forwarded to the thread.
			if (why)
			{
				FinalizeBox();
				ThreadContext t = _tc;
				if (t != null) t.Dispose();
			}
			else
				destructor();
		}


		/// <summary> IDisposable Dispose </summary>
		public void Dispose() 
		{
			Dispose(true); 
			GC.SuppressFinalize(this);
		}

		private delegate AppLicences __tc_CheckApplicationLicences_deleg();
		private delegate bool __tc_CheckBox_deleg();
		private delegate byte[] __tc_CryptFixed_deleg(byte[] data);
		private delegate byte[] __tc_CryptPrivate_deleg(byte[] data);
		private delegate byte[] __tc_CryptSession_deleg(byte[] data);
		private delegate void __tc_FinalizeBox_deleg();
		private delegate AppLicences __tc_GetApplicationLicences_deleg();
		private delegate void __tc_LockLicence_deleg();
		private delegate bool __tc_Lock_deleg();
		private delegate bool __tc_LoginByte_deleg(CryptoboxLoginType Type,byte[] password);
		private delegate bool __tc_Login_deleg(CryptoboxLoginType Type,string password);
		private delegate void __tc_Logout_deleg();
		private delegate byte[] __tc_RSADecryptByte_deleg(RAM keyMemory,uint keyOffset,byte[] data,byte[] password);
		private delegate byte[] __tc_RSADecryptInternalByte_deleg(RSAKeyType type,byte[] data,byte[] password);
		private delegate byte[] __tc_RSADecryptInternal_deleg(RSAKeyType type,byte[] data,string password);
		private delegate byte[] __tc_RSADecrypt_deleg(RAM keyMemory,uint keyOffset,byte[] data,string password);
		private delegate byte[] __tc_RSAEncryptByte_deleg(RAM keyMemory,uint keyOffset,byte[] data,byte[] password);
		private delegate byte[] __tc_RSAEncryptInternalByte_deleg(RSAKeyType type,byte[] data,byte[] password);
		private delegate byte[] __tc_RSAEncryptInternal_deleg(RSAKeyType type,byte[] data,string password);
		private delegate byte[] __tc_RSAEncrypt_deleg(RAM keyMemory,uint keyOffset,byte[] data,string password);
		private delegate void __tc_RSAGenerateKeyPairByte_deleg(RAM publicKeyMemory,uint publicKeyOffset,RAM privateKeyMemory,uint privateKeyOffset,ushort bits,byte[] randomPool,byte[] password);
		private delegate void __tc_RSAGenerateKeyPair_deleg(RAM publicKeyMemory,uint publicKeyOffset,RAM privateKeyMemory,uint privateKeyOffset,ushort bits,byte[] randomPool,string password);
		private delegate RSAPrivateKey __tc_RSAGetPrivateKeyByte_deleg(RAM keyMemory,uint keyOffset,byte[] password);
		private delegate RSAPrivateKey __tc_RSAGetPrivateKey_deleg(RAM keyMemory,uint keyOffset,string password);
		private delegate RSAPublicKey __tc_RSAGetPublicKeyByte_deleg(RAM keyMemory,uint keyOffset,byte[] password);
		private delegate RSAPublicKey __tc_RSAGetPublicKey_deleg(RAM keyMemory,uint keyOffset,string password);
		private delegate void __tc_RSASetPrivateKeyByte_deleg(RAM keyMemory,uint keyOffset,RSAPrivateKey key,byte[] password);
		private delegate void __tc_RSASetPrivateKey_deleg(RAM keyMemory,uint keyOffset,RSAPrivateKey key,string password);
		private delegate void __tc_RSASetPublicKeyByte_deleg(RAM keyMemory,uint keyOffset,RSAPublicKey key,byte[] password);
		private delegate void __tc_RSASetPublicKey_deleg(RAM keyMemory,uint keyOffset,RSAPublicKey key,string password);
		private delegate byte[] __tc_Rand_deleg(uint length);
		private delegate byte[] __tc_ReadRAMByte_deleg(RAM ram,int offset,int size,byte[] password);
		private delegate byte[] __tc_ReadRAM_deleg(RAM ram,int offset,int size,string password);
		private delegate void __tc_SetApplicationLicencesByte_deleg(AppLicences licenses,byte[] password);
		private delegate void __tc_SetApplicationLicences_deleg(AppLicences licenses,string password);
		private delegate void __tc_SetKeyPrivateByte_deleg(RijndaelCryptKey key,byte[] password);
		private delegate void __tc_SetKeyPrivate_deleg(RijndaelCryptKey key,string password);
		private delegate void __tc_SetKeySession_deleg(RijndaelCryptKey key);
		private delegate void __tc_SetLabel_deleg(byte[] value);
		private delegate bool __tc_SetPasswordByte_deleg(CryptoboxLoginType Type,byte[] oldPassword, byte[] newPassword);
		private delegate bool __tc_SetPassword_deleg(CryptoboxLoginType Type,string oldPassword, string newPassword);
		private delegate void __tc_UnlockLicence_deleg();
		private delegate void __tc_Unlock_deleg();
		private delegate void __tc_WriteRAMByte_deleg(RAM ram,byte[] data,int offset,byte[] password);
		private delegate void __tc_WriteRAM_deleg(RAM ram,byte[] data,int offset,string password);
	}
}
