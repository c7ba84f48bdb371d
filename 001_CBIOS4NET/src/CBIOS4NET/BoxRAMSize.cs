using System;

namespace CBIOS4NET
{
	/// <summary>
	///   CryptoBox memory size.
	/// </summary>
	public class BoxRAMSize
	{
		/// <summary>
		/// Six-value form, used when the box reports user memory plus five virtual memories.
		/// </summary>
		internal BoxRAMSize(int ram,int ram1,int ram2,int ram3,int ram4,int ram5)
		{
			_ram=ram;
			_ram1=ram1;
			_ram2=ram2;
			_ram3=ram3;
			_ram4=ram4;
			_ram5=ram5;
		}

		/// <summary>
		/// Four-value form for boxes with only three virtual memories; RAM4 and RAM5 are set to
		/// zero so callers can treat zero as absent.
		/// </summary>
		internal BoxRAMSize(int ram,int ram1,int ram2,int ram3)
		{
			_ram=ram;
			_ram1=ram1;
			_ram2=ram2;
			_ram3=ram3;
			_ram5=0;
			_ram4=0;

		}

		/// <summary>
		/// Sizes are stored exactly as passed in; nothing here checks them against each other.
		/// </summary>
		int _ram;
		/// <summary>
		///   CryptoBox user memory size.
		/// </summary>
		/// <value>User memory size of the connected CryptoBox.</value>
		public virtual   int RAMSize
		{
			get 
			{
				return _ram;
			}
		}

		int _ram1;
		/// <summary>
		///   Memory size of virtual memory #1.
		/// </summary>
		/// <value>Memory size of virtual memory #1 of the connected CryptoBox.</value>
		public virtual   int RAM1
		{
			get 
			{
				return _ram1;
			}
		}

		int _ram2;
		/// <summary>
		///   Memory size of virtual memory #2.
		/// </summary>
		/// <value>Memory size of virtual memory #2 of the connected CryptoBox.</value>
		public virtual   int RAM2
		{
			get 
			{
				return _ram2;
			}
		}

		int _ram3;
		/// <summary>
		///   Memory size of virtual memory #3.
		/// </summary>
		/// <value>Memory size of virtual memory #3 of the connected CryptoBox.</value>
		public virtual   int RAM3
		{
			get 
			{
				return _ram3;
			}
		}

		int _ram4;
		/// <summary>
		///   Memory size of virtual memory #4.
		/// </summary>
		/// <value>Memory size of virtual memory #4 of the connected CryptoBox.</value>
		public virtual   int RAM4
		{
			get 
			{
				return _ram4;
			}
		}

		int _ram5;
		/// <summary>
		///   Memory size of virtual memory #5.
		/// </summary>
		/// <value>Memory size of virtual memory #5 of the connected CryptoBox.</value>
		public virtual   int RAM5
		{
			get 
			{
				return _ram5;
			}
		}

	}
}
