/*
 * Holds a pair of licence counts, one local and one network, which the constructor sets and both
 * properties can change later.
 */
namespace CBIOS4NET
{
	/// <summary>
	/// Summary description for AppLicences.
	/// </summary>
	public class AppLicences
	{
		uint _netLic;
		uint _locLic;

		/// <summary>
		/// Arguments come local first and network second.
		/// </summary>
		public AppLicences(uint localLicences,uint netLicences)  
		{
			_locLic = localLicences;
			_netLic = netLicences;
		}
      
		public virtual uint NetLicences
		{
			get 
			{
				return _netLic;
			}
			set
			{
				_netLic = value;
			}
		}


		public virtual uint LocalLicences
		{
			get 
			{
				return _locLic;
			}
			set
			{
				_locLic = value;
			}
		}

	}
}
