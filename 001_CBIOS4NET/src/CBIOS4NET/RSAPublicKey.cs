/*
 * Holds an RSA public key's bit count, modulus and exponent, and writes them into the native
 * CBIOS_RSA_PUBLIC_KEY structure.
 */
using System;
using System.Runtime.InteropServices;

namespace CBIOS4NET
{
	public unsafe class RSAPublicKey
	{
		uint _bits;
		byte[] _modulus;
		byte[] _exponent;

		public RSAPublicKey(uint bits,byte[] modulus,byte[] exponent)
		{

			_bits = bits;
			_modulus = modulus;
			_exponent = exponent;
		}
      
		public RSAPublicKey()  
		{
		}
		/// <summary>
		/// The bit count goes as an int at offset 0, the modulus from offset 4 and the exponent
		/// from 516, so 512 bytes lie between modulus and exponent.
		/// </summary>
		internal void Save(CBIOS_RSA_PUBLIC_KEY* pKey)
		{

			*(int*)pKey =(int)_bits;
			IntPtr pExponent = (IntPtr)pKey + 516;
			Marshal.Copy(_exponent, 0, pExponent, _exponent.Length);
			IntPtr pModulus = (IntPtr)pKey + 4;
			Marshal.Copy(_modulus, 0, pModulus, _modulus.Length);
		}
      

		public virtual uint Bits 
		{
			get { return _bits; }
			set { _bits = value; }
		}

		public virtual byte[] Modulus 
		{
			get { return _modulus; }
			set { _modulus = value; }
		}

		public virtual byte[] Exponent 
		{
			get { return _exponent; }
			set { _exponent = value; }
		}

	}
}
