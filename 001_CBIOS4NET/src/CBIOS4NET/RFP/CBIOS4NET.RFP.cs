using System.Runtime.CompilerServices;

#region Activation & Requests

namespace CBIOS4NET.RFP
{
	/// <summary>
	/// This enumeration defines masks for activation update mode
	/// </summary>
    public enum ActivationRecordUpdateMode
    {
        /// <summary>
        /// just writes new record, not checking content before. If there is already one record, it is overwritten.
        /// New record does not inherit parameters from the original RFPActivationRecord.
        /// </summary>
        Create = 0x02,
        /// <summary>
        /// Check_Ignore is a separate 0x10 bit and can be added with OR to one of the modes below.
        /// </summary>
        Check_Ignore = 0x10,
        /// <summary>
        /// Check_Fails and Update are both 0, so a zero mask is read as both and the names cannot
        /// be told apart at run time.
        /// </summary>
        Check_Fails = 0x00,
        /// <summary>
        /// checks record content before overwrites it, requires same uh value
        /// </summary>
        Overwrite = 0x01,
        /// <summary>
        /// deletes record
        /// </summary>
        Delete = 0x03,
        /// <summary>
        /// checks record content before overwrites it, requires same uh value + merges mode, i.e. doesn't overwrite
        /// everything, just updates transaction ID and versions
        /// </summary>
        Update = 0x00
    }

    /// <summary>
    /// Each item uses its own bit, so masks combine with OR; REQUEST_ALL is 0x8|0x4|0x2|0x1 = 0xF.
    /// </summary>
    public enum RequestEncryptionMask
    {
        REQUEST_ALL = 0xF, /// use all parameters that are not NULL
        REQUEST_PARAM = 0x8, /// use UserParameter
        REQUEST_PROJ_ID = 0x4, /// use CreatorID
        REQUEST_USER_ID = 0x2, /// use UserID
        REQUEST_TRANS_MARK = 0x1, /// use TransactionID
        REQUEST_NONE = 0x0	/// do not use any parameter
    }

    /// <summary>
    /// Each ID is nullable, so null marks a value that was not used to encrypt the request.
    /// </summary>
    public interface IRequestBaseParameters
    {
        //! gets user ID that was used to encrypt this request */
        uint? UserId {get;}

        //! gets creator ID that was used to encrypt this request */
        uint? ProjectId {get;}

        //! gets user parameter that was used to encrypt this request */
        uint? UserParameter {get;}

        //! gets a mask of protected items */
        RequestEncryptionMask NotEncryptedMask {get;}
    }

} // namespace CBIOS4NET.RFP
#endregion
