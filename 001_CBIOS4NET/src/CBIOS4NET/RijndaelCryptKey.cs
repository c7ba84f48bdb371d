/*
 * Holds a Rijndael key and initialization vector, and refuses any state in which both are null.
 */
namespace CBIOS4NET
{
	public unsafe class RijndaelCryptKey
	{
		byte[] _key;
		byte[] _IV;

		public RijndaelCryptKey(byte[] Key,byte[] IV)  
		{
			// Only the both-null case is rejected here. Unlike the setters, lengths are not
			// checked, so a 32-byte key passes the constructor.
			if(Key == null && IV == null)
				throw new CBIOSException((int)CBIOSErrorCode.CBIOSERR_WRONG_PARAM);
        
			_key = Key;
			_IV  = IV;
		}

		public virtual byte[] EncryptionKey 
		{
			get { return _key; }
			set 
			{
				// Both setters accept only 16-byte arrays, or null while the other value is set, and
				// throw CBIOSException with CBIOSERR_WRONG_PARAM otherwise.
				if (value == null || value.Length==16)
				{
					// The IV is read through the virtual getter, so an override of
					// InitializationVector decides whether a null key is allowed.
					byte[] iv = InitializationVector;
					if(value == null && iv == null)
						throw new CBIOSException((int)CBIOSErrorCode.CBIOSERR_WRONG_PARAM);
                    
					_key = value;
				}
				else
					throw new CBIOSException((int)CBIOSErrorCode.CBIOSERR_WRONG_PARAM);
			}
		}

		public virtual byte[] InitializationVector 
		{
			get { return _IV; }
			set
			{ 
				if (value == null || value.Length ==16)
				{
					// This setter likewise reads the key through the virtual EncryptionKey getter.
					if(EncryptionKey == null && value == null)
						throw new CBIOSException((int)CBIOSErrorCode.CBIOSERR_WRONG_PARAM);
                    
					_IV = value;
				}
				else
					throw new CBIOSException((int)CBIOSErrorCode.CBIOSERR_WRONG_PARAM);

			}
		}


		void Validate(byte[] Key,byte[] IV)
		{
			if(Key == null && IV == null)
				throw new CBIOSException((int)CBIOSErrorCode.CBIOSERR_WRONG_PARAM);

		}
	}
}
