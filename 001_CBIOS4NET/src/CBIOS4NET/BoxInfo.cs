using System;

namespace CBIOS4NET
{
	/// <summary>
	///   CryptoBox information.
	/// </summary>
	public unsafe partial class BoxInfo
	{
		/// <summary>
		/// Thread context whose dedicated thread runs the native calls for this box.
		/// </summary>
		internal ThreadContext _tc;

		/// <summary>
		///   CryptoBox type.
		/// </summary>
		/// <value>A <see cref="BoxTypeInfo"/> containing the box type and box color.</value>
		public virtual   BoxTypeInfo BoxType
		{
			get 
			{
				// Every property follows this pattern: the first read calls GetInfo to fill all
				// cached fields at once, and later reads return the cache until _gotInfo is reset.
				if (_gotInfo)
				{
					return _type;
				}

					
				GetInfo();
					
				return _type;
			}
		}

		protected BoxTypeInfo _type;

		protected ushort _wCBIOS;

		/// <summary>
		///   CBIOS version.
		/// </summary>
		/// <value>CBIOS version.</value>
		public virtual ushort CBIOSVersion
		{
			get 
			{
				if (_gotInfo)
				{
					return _wCBIOS;
				}

				GetInfo();

				return _wCBIOS;
			}
		}

		protected int _dwDeveloperID;
		/// <summary>
		///   CryptoBox developer ID.
		/// </summary>
		/// <value>CryptoBox developer ID.</value>
		public virtual int DeveloperID
		{
			get 
			{
				if (_gotInfo)
				{
					return _dwDeveloperID;
				}

				GetInfo();

				return _dwDeveloperID;
			}
		}

		protected BoxVersion _boxVersion;
		/// <summary>
		///   CryptoBox firmware version.
		/// </summary>
		/// <value>The <see cref="BoxVersion"/> object that contains the firmware version numbers. </value>
		public virtual BoxVersion FirmwareVersion
		{
			get 
			{
				if (_gotInfo)
				{
					return _boxVersion;
				}

				GetInfo();

				return _boxVersion;
			} 
		}


		protected int _dwBoxName;
		/// <summary>
		///   CryptoBox name, also known as box number.
		/// </summary>
		/// <value>CryptoBox name, a serial number.</value>
		public virtual int BoxName
		{
			get 
			{
				if (_gotInfo)
				{
					return _dwBoxName;
				}

				GetInfo();

				return _dwBoxName;
			}
		}

		protected BoxLoginInfo _bLogin;
		/// <summary>
		///   CryptoBox login info.
		/// </summary>
		/// <value>Object containing info about supported login methods.</value>
		public virtual BoxLoginInfo LoginInfo
		{
			get 
			{
				if (_gotInfo)
				{
					return _bLogin;
				}

				GetInfo();

				return _bLogin;
			}
		}

		protected BoxModelInfo _dwModel;
		/// <summary>
		///   CryptoBox model type.
		/// </summary>
		/// <value>CryptoBox model type.</value>
		public virtual BoxModelInfo ModelInfo
		{
			get 
			{
				if (_gotInfo)
				{
					return _dwModel;
				}

				GetInfo();

				return _dwModel;
			}
		}

		protected bool _bMPI;
		/// <summary>
		///   Is the connected CryptoBox an MPI model.
		/// </summary>
		/// <value>TRUE if the connected CryptoBox is an MPI model, otherwise FALSE.</value>
		public virtual bool IsMPI
		{
			get 
			{
				if (_gotInfo)
				{
					return _bMPI;
				}

				GetInfo();

				return _bMPI;
			}
		}

		protected bool _appPolicy;
		/// <summary>
		///   License policy of the application defined in the License developer kit.
		/// </summary>
		/// <value>TRUE if application policy is defined in boxes.exe, otherwise FALSE.</value>
		public virtual bool AppPolicy
		{
			get 
			{
				if (_gotInfo)
				{
					return _appPolicy;
				}

				GetInfo();

				return _appPolicy;
			}
		}

		protected BoxRAMSize _memSize;
		/// <summary>
		///   CryptoBox memory info.
		/// </summary>
		/// <value><see cref="BoxRAMSize"/> object containing memory size of the user memory and all virtual memories.</value>
		public virtual BoxRAMSize MemorySize
		{
			get 
			{
				if (_gotInfo)
				{
					return _memSize;
				}

				GetInfo();

				return _memSize;
			}
		}

		/// <summary>
		/// The array is handed out directly, so a caller that changes it changes the cached label
		/// as well.
		/// </summary>
		protected byte[] _label;
		/// <summary>
		///   CryptoBox label of the connected box.
		/// </summary>
		/// <value>CryptoBox laber as byte array.</value>
		public virtual byte[] Label
		{
			get 
			{
				if (_gotInfo)
				{
					return _label;
				}

				GetInfo();

				return _label;
			}
		}
		/// <summary>
		/// Set by GetInfo once the fields above are filled; the constructor clears it so the first
		/// property read loads the data.
		/// </summary>
		protected bool _gotInfo;
		protected byte[] _serialNum;

		/// <summary>
		/// Fills the cached fields from the box. An opened box is asked on its own thread; a box
		/// without a thread context is asked on the calling thread.
		/// </summary>
		internal virtual void GetInfo()
		{
			ThreadContext tc = _tc;
			if (tc != null && tc.InvokeRequired)
			{
				tc.Invoke(new __tc_GetInfo_deleg(GetInfo), new object[0]);
				return;
			}
			ReadInfo();
		}

		/// <summary>
		/// Reads the information of the box open in the calling thread's session.
		/// </summary>
		internal void ReadInfo()
		{
			CBIOS_BOX_INFO info;
			CBIOSException.Verify(NativeMethods.CBIOS_GetBoxInfo(&info));
			_type = (BoxTypeInfo)info.Type;
			_wCBIOS = (ushort)info.CBIOSVersion;
			_dwDeveloperID = info.DeveloperID;
			_boxVersion = new BoxVersion(info.FirmwareHi, info.FirmwareLo);
			_dwBoxName = info.BoxName;
			_bLogin = (BoxLoginInfo)info.Login;
			_dwModel = (BoxModelInfo)info.Model;
			_bMPI = info.MPI != 0;
			_appPolicy = info.AppPolicy != 0;
			_memSize = new BoxRAMSize(info.RAMSize[0], info.RAMSize[1], info.RAMSize[2], info.RAMSize[3], info.RAMSize[4], info.RAMSize[5]);
			_label = new byte[Math.Min(Math.Max(info.LabelLength, 0), CryptoboxManager.MaxLabelLength)];
			for (int i = 0; i < _label.Length; i++)
			{
				_label[i] = info.Label[i];
			}
			_gotInfo = true;
		}

		private delegate void __tc_GetInfo_deleg();
		private delegate byte[] __tc_GetSerialNum_deleg();



		/// <summary>
		///   CryptoBox constructor (internal use only).
		/// </summary>
		internal BoxInfo()  
		{
			// Nothing is read from the device here; loading waits for the first property access.
			_gotInfo = false;
		}
	}
}
