/*
 * Holds the parts of an RSA private key as byte arrays and writes them into the native
 * CBIOS_RSA_PRIVATE_KEY structure at fixed byte offsets.
 */
using System;
using System.Runtime.InteropServices;


namespace CBIOS4NET
{
	public unsafe class RSAPrivateKey
	{
		public RSAPrivateKey()  
		{
		}

		uint _bits;
		byte[] _modulus;
		byte[] _publicExponent;
		byte[] _exponent;
		byte[,] _prime;
		byte[,] _primeExponent;
		byte[] _coefficient;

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

		public virtual byte[] PublicExponent
		{
			get { return _publicExponent; }
			set { _publicExponent = value; }
		}

		public virtual byte[,] PrimeFactors
		{
			get { return _prime; }
			set { _prime = value; }
		}
		public virtual byte[,] PrimeExponents
		{
			get { return _primeExponent; }
			set { _primeExponent = value; }
		}
		public virtual byte[] Coefficient
		{
			get { return _coefficient; }
			set { _coefficient = value; }
		}

		/// <summary>
		/// Writes the bit count as an int at offset 0, then each array into its slot: modulus at 4,
		/// public exponent at 516, private exponent at 1028 and coefficient at 2564. Every field
		/// must be set before calling.
		/// </summary>
		internal void Save(CBIOS_RSA_PRIVATE_KEY* pKey)
		{
			*(int*)pKey =(int)_bits;
			IntPtr pExponent = (IntPtr)pKey + 1028;
			Marshal.Copy(_exponent, 0, pExponent, _exponent.Length);
			IntPtr pModulus = (IntPtr)pKey + 4;
			Marshal.Copy(_modulus, 0, pModulus, _modulus.Length);
			IntPtr pPublicExponent = (IntPtr)pKey + 516;
			Marshal.Copy(_publicExponent, 0, pPublicExponent, _publicExponent.Length);

			// Each prime row gets 256 bytes starting at 1540, so byte x of row 1 lands at
			// 1540+256+x. A wider array is not written at all.
			if (_prime.GetLength(1)<=256)
			{
				for (int y=0; y<2;y++)
				{
					for (int x=0; x<_prime.GetLength(1);x++)
					{
						*((byte*)pKey+1540+(x+(256*y)))=_prime[y,x];
					}

				}
			}

			if (_primeExponent.GetLength(1)<=256)
			{
				for (int y=0; y<2;y++)
				{
					for (int x=0; x<_primeExponent.GetLength(1);x++)
					{
						*((byte*)pKey+2052+(x+(256*y)))=_primeExponent[y,x];
					}

				}

			}

			IntPtr pCoefficient = (IntPtr)pKey + 2564;
			Marshal.Copy(_coefficient, 0, pCoefficient, _coefficient.Length);
		}
	}
}
