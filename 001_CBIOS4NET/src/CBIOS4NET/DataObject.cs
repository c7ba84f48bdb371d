using System;

namespace CBIOS4NET
{
	/// <summary>
	/// Summary description for DataObject.
	/// </summary>
	public abstract unsafe partial class DataObject : IDisposable
	{
		/// <summary>
		///   VirtualMemory  where the data object resides.
		/// </summary>
		internal RAM _ram;

		/// <summary>
		///   Object handle.
		/// </summary>
		internal uint _handle;
      
		/// <summary>
		///   Offset in RAM  resides.
		/// </summary>
		internal uint _offset;

		/// <summary>
		///   Type of the data object.
		/// </summary>
		internal DataObjectType _type;

		/// <summary>
		///   Name of the data object.
		/// </summary>
		internal string _name;

		/// <summary>
		///   Thread context.
		/// </summary>
		internal ThreadContext _tc;

		/// <summary>
		///   Create a data object.
		/// </summary>
		/// <param name="handle">Handle of object.</param>
		/// <param name="ram">VirtualMemory where the object resides.</param>
		/// <param name="type">Type of the object.</param>
		/// <param name="offset">Offset where the object resides.</param>
		public DataObject(uint handle, RAM ram, DataObjectType type, uint offset) 
		{
			// _name and _tc are not set here; _tc stays null until a derived type or caller
			// assigns it.
			_handle = handle;
			_ram = ram; 
			_type = type; 
			_offset = offset;
		}
      
     
		/// <summary>
		///   Name of the data object.
		/// </summary>
		/// <value>Name of the data object.<seealso cref="CBIOS4NET.Cryptobox.DefineObject"/></value>
		public virtual string Name 
		{
			get { return _name; }
			set
			{
				// A connected object also names its native reference, on the partition's thread.
				if (value != null && value.Length > MaxNameLength)
					throw new CBIOSException((int)CBIOSErrorCode.CBIOS4NETERR_TO_LONG_DO_NAME);
				if (_tc != null)
				{
					if (_tc.InvokeRequired)
					{
						_tc.Invoke(new __tc_SetName_deleg(v => Name = v), new object[] { value });
						return;
					}
					CBIOSException.Verify(NativeMethods.TEOS_DoSetName(_handle, value));
				}
				_name = value;
			}
		}

		/// <summary>
		///   Longest data object name.
		/// </summary>
		internal const int MaxNameLength = 16;

		/// <summary>
		///   Handle of the data object.
		/// </summary>
		/// <value>Handle of the data object.</value>
		public virtual uint Handle 
		{
			get { return _handle; }
		}

		/// <summary>
		///   Type of the data object.
		/// </summary>
		/// <value>Type of the data object.</value>
		public virtual DataObjectType Type 
		{
			get { return _type; }
		}

		/// <summary>
		///   Not in use.
		/// </summary>
		/// <value>Not in use.</value>
		public virtual bool IsConnected
		{
			get
			{
				// True only while a thread context is attached; the forwarding code in derived
				// types needs that context.
				return _tc != null;
			}
		}

		private delegate uint __tc_GetOffset_deleg();
		private delegate RAM __tc_GetRamNumber_deleg();
		private delegate void __tc_SetName_deleg(string value);
		private delegate void __tc_SetOffset_deleg(uint value);
		private delegate void __tc_SetRamNumber_deleg(RAM value);



		/// <summary> Dispose methode </summary> 
		/// <param name="why">= TRUE --> from Dispose(void)</param>
		protected virtual void Dispose(bool why) 
		{
		}


		/// <summary> IDisposable Dispose </summary>
		public void Dispose() 
		{
			Dispose(true); 
			GC.SuppressFinalize(this);
		}
	}
}
