using System;
using System.Runtime.CompilerServices;

namespace CBIOS4NET
{
using RFP;

    /// <summary>
    /// Block of data that can be stored in the CryptoBox. Its properties are defined by the data type
    /// the data organization. The CryptoBox supports following data types - time counter, number of days counter,
    /// number counter, insert / decrease counter, network licence counter, PasswordHash and CRC. Every type of
    /// data object has individual data organization, however all of them allow to modify the data object content
    /// directly (if the underlying resource is not protected) and they are themselves protected by password, what
    /// means that the modification could be made only with appropriate (Admin) password.
    /// </summary>

    public partial class DataObject
    {
        //-----------------------------------------------------------------------------
        // Internal variables.
        //-----------------------------------------------------------------------------
        internal IntPtr	fDO;
        /// <summary>
        /// fDO is the native object pointer and fParentBox the box it came from; the two are kept
        /// as a pair.
        /// </summary>
        internal Cryptobox	fParentBox;
    } // class DataObject

	/// <summary>
	/// Data object representing an integer value
	/// </summary>
	public class DataObjectDWORD : DataObject
    {
        /// <summary>
        /// Creates the data object with the given handle in the given RAM at the given offset.
        /// </summary>
        public DataObjectDWORD(uint handle, RAM ram, uint offset) : base(handle, ram, DataObjectType.DODWORD, offset)
        {
        }
    }
	/// <summary>
	/// Data object representing an integer value for network licence counter
	/// </summary>
	public class DataObjectNetLicence : DataObject
    {
        /// <summary>
        /// Creates the data object with the given handle in the given RAM at the given offset.
        /// </summary>
        public DataObjectNetLicence(uint handle, RAM ram, uint offset) : base(handle, ram, DataObjectType.DONetLicence, offset)
        {
        }
    }
    /// <summary>
    /// Data object that stores a hashing code only. This object can be read/written in User login level, 
    /// or updated (delete/re-create) in Admin state.
    /// </summary>
	public class DataObjectPasswordHash : DataObject
    {
        /// <summary>
        /// Creates the data object with the given handle in the given RAM at the given offset.
        /// </summary>
        public DataObjectPasswordHash(uint handle, RAM ram, uint offset) : base(handle, ram, DataObjectType.DOPasswordHash, offset)
        {
        }
    }
} // namespace CBIOS4NET
