using System;


namespace CBIOS4NET
{
	/// <summary>
	/// Definitions of data object types
	/// <seealso cref="DataObjectType"/>
	/// </summary>
	public enum DataObjectType
	{
		/// <summary>
		/// The values have gaps and are not in order; they are the codes the device uses, so none
		/// may be renumbered.
		/// </summary>
		DOExpirationDate = 1,
		DONumberOfDays = 3,
		DOTimeAllowed = 4,
		DORunCounter = 5,
		DOPasswordHash = 6,
		DODWORD = 9,
		DONetLicence = 8,
		DOAppHash = 11,
		DOAppCRC = 12,
		DOMemory = 13,
		/// <summary>
		/// Step kinds that create no data object; their values clash with no device code.
		/// </summary>
		AppId = 0x100,
		StaticMemory = 0x101
	}

	/// <summary>
	/// Confition of login state.  There are 2 login states.
	/// <para>The first login state is AdminLogin state, that can accesss all resouces.</para>
	/// <para>The second login state is UserLogin state, that can only accesss non protected resouces.</para>
	/// </summary>
    public enum BoxLoginInfo
	{
		/// <summary>
		/// These numbers differ from CryptoboxLoginType, where Admin is 0, so the two enums must
		/// not be cast into each other.
		/// </summary>
		UserLogin = 1,
		AdminLogin = 2
	}
	
	/// <summary>
	/// Specification of available Crypto Box types
	/// </summary>
	public enum BoxTypeInfo
	{
		CBU = 0,
		CBU2 = 1,
		/// <summary>
		/// -1 marks a box whose type was not recognised; valid types start at 0.
		/// </summary>
		UNKNOWN = -1
	}
	
	/// <summary>
	/// Specification of available Crypto Box models
	/// </summary>
	public enum BoxModelInfo
	{
		CB_MODEL_LEGACY = 0,
		CB_MODEL_VERSA = 1,
		CB_MODEL_XS = 2,
		CB_MODEL_XL = 3,
		CT_MODEL_XS = 18,
		CT_MODEL_XL = 19,
		CT_MODEL_2048 = 32
	}

    /// <summary>
    /// Login mode can be SMR_ADMIN_LOGIN or SMR_USER_LOGIN
    /// </summary>
	public enum CryptoboxLoginType
	{
        /// <summary>
        /// UserLogin mode is used to access non-protected resources( e.g. SMR_CMD_EXECUTE function )
        /// </summary>
        User = 1,
        /// <summary>
        /// Admin allows to access to all resources within the CryptoBox
        /// </summary>
        Admin = 0
	}

	/// <summary>
	/// Specificaition of available RSA key type
	/// </summary>
    public enum RSAKeyType
	{
		InternalRSA_DISTR_PUBL = 1,	//!< The entry was encrypted by RSA public key.
		InternalRSA_CLIENT_PRIV = 2,	//!< The entry was encrypted by RSA private key.
	}

	/// <summary>
	/// Memory bank in the CBIOS device. 
	/// </summary>
	public enum RAM
	{
		RAM1 = 1,
		RAM2 = 2,
        RAM3 = 3
	}

    /// <summary>
    /// Defines possible values of box notification
    /// </summary>
    public enum CBIOSBoxNotificationType
    {
        CBIOS_BoxAttached = 0x1,
        CBIOS_BoxRemoved = 0x2
    }

    /// <summary>
    /// Handles notifications about attached and removed boxes
    /// </summary>
    public delegate void CBIOSNotifyEventHandler(CBIOSNotifyEventArgs e);

    /// <summary>
    /// Padding values and key-kind values use separate bits, so one of each can be combined with
    /// OR, e.g. RSAREF_PADDING | PRIV_KEY = 0x12.
    /// </summary>
    public enum CBU2RSAKeyMode
    {
        //!< padding in case of SSL - RSA_PKCS1_PADDING
        RSAREF_PADDING          = 0x0010,
        /// soft RSA padding with just zeros, i.e. exponent is encrypted
        /// by adding leading zero octets
        MELDAVIA_PADDING            =  0x0000,
        PRIV_KEY                =  0x0002,
        PUBL_KEY                =  0x0001
    }

    /// <summary>
    /// The low nibble holds the SET_ access level and the high nibble the USE_ level; combine one
    /// of each, e.g. SET_ACCESS_APW | USE_ACCESS_UPW = 0x23.
    /// </summary>
    public enum CBU2KeyAccess
    {
        /// access mask for SetPasswordAccess function
        SET_ACCESS_LOCK         = 0x0004,
        SET_ACCESS_APW          = 0x0003,
        SET_ACCESS_UPW          = 0x0002,
        SET_ACCESS_ALWAYS       = 0x0001,
        /// <summary>
        /// Both NEVER values are 0, so leaving a nibble unset means "never" for that access kind.
        /// </summary>
        SET_ACCESS_NEVER        = 0x0000,
        
        /// access mask for EncryptRSA..., DecryptRSA... functions
        USE_ACCESS_LOCK         = 0x0040,
        USE_ACCESS_APW          = 0x0030,
        USE_ACCESS_UPW          = 0x0020,
        USE_ACCESS_ALWAYS       = 0x0010,
        USE_ACCESS_NEVER        = 0x0000
    }

    public enum CBU2AESKeyMode
    {
        /// <summary>
        /// These values are exclusive modes and must not be combined as flags.
        /// </summary>
        OFB             = 0x01,
        CBC_ENCRYPT     = 0x02,
        CBC_DECRYPT     = 0x03
    }

	/// <summary>
	/// Specifiaction of defined error code
	/// </summary>
    public enum CBIOSErrorCode
    {
        /// <summary>
        /// The 0x7000000x codes are raised by this wrapper itself and stay positive as int.
        /// </summary>
        CBIOS4NETERR_DO_NOT_SUPPORTED       = 0x70000005,
        CBIOS4NETERR_TO_LONG_DO_NAME        = 0x70000004,
        CBIOS4NETERR_APP_NOT_OPENED         = 0x70000003,
        CBIOS4NETERR_TO_LONG_LABEL          = 0x70000002,
        CBIOS4NETERR_TO_LONG_PASSWORD       = 0x70000001,
        /// <summary>
        /// This warning has the value 1, the same as CBIOSERR_NOT_FOUND, so Enum.ToString and
        /// switch cases cannot tell them apart.
        /// </summary>
        RFPWARN_NO_SIGNATURE                = 0x00000001,
        /// <summary>
        /// The RFPERR values have the top bit set; unchecked casts them to negative ints, e.g.
        /// 0x80000101 becomes -2147483391.
        /// </summary>
        RFPERR_CRYPTOLIB					= unchecked((int)0x80000101),		//!< Some error was reported by cryptolib function. When using MIME message support - this error code is returned when the message is correct MIME, but it was not encrypted by this product.
        RFPERR_CBIOS						= unchecked((int)0x80000100),		//!< Some CBIOS error was obtained. Please verify the original CBIOS error stored in the error code (use ParseError() helper function or log that error code and inform us).
        RFPERR_PARAM_IS_ENCRYPTED			= unchecked((int)0x80000037),		//!< The parameter is encrypted (offline box access or encrypted dongle access).
        RFPERR_PARAM_DOES_NOT_EXISTS		= unchecked((int)0x80000036),		//!< Such parameter does not exist.
        RFPERR_CANNOT_OPEN_BOX				= unchecked((int)0x80000035),		//!< Cannot open box. To work with Soft Secure CryptoBox or CryptoBrick dongles you should call the VRSecLibX_Init_Internal() function.
        RFPERR_UNCOMPATIBLE_STRUCT			= unchecked((int)0x80000034),		//!< Data structure is not compatible to the used API structure.
        RFPERR_BAD_DATA						= unchecked((int)0x80000033),		//!< The provided data is bad.
        RFPERR_WRONG_KEY					= unchecked((int)0x80000032),		//!< The affected object was encrypted with other key.
        RFPERR_WRONG_SIGNATURE				= unchecked((int)0x80000031),		//!< The affected object (data, parameters, DLL) was signed by other key.
        RFPERR_WRONG_PASS					= unchecked((int)0x80000030),		//!< Access control error. Possibly wrong passwords are provided.
        RFPERR_BOX_BAD_FORMAT				= unchecked((int)0x80000024),		//!< Box has wrong format.
        RFPERR_INVALID_TRANS_MASK			= unchecked((int)0x80000023),		//!< The affected message has invalid transaction mask.
        RFPERR_NO_TRANS_MASK				= unchecked((int)0x80000022),		//!< The encoded message does not contain transaction mask.
        RFPERR_TRANS_MASK_PRESENT			= unchecked((int)0x80000021),		//!< The encoded message already contains transaction mask.
        RFPERR_NO_BOX						= unchecked((int)0x80000020),		//!< There is not CryptoBox nor CryptoBrick attached to the PC.
        RFPERR_SMALL_BUF					= unchecked((int)0x80000004),		//!< Sizes buffer too small. The response contains more encrypted/encoded parameters, than the provided sizes buffer contains.
        RFPERR_UNEXPECTED					= unchecked((int)0x80000003),		//!< Some unexpected error appeared. Please log this error code and send it to our support team (together with the reproduction project).
        RFPERR_INVALID_ARG					= unchecked((int)0x80000002),		//!< Invalid argument is provided.
        RFPERR_NOT_IMPL						= unchecked((int)0x80000001),		//!< Not implemented function called.
        RFPFAIL								= unchecked((int)0x8FFFFFFF),		//!< Internal error.

        /// let's put there CBIOS4NET specific errors */
        CBIOSERR_TOO_MANY_CONNECTIONS		= 0x65,				//!< Too many connections to the RNBO Server.
        CBIOSERR_ALREADY_CONNECTED			= 0x64,				//!< Socket is already connected.
        CBIOSERR_NOT_CONNECTED				= 0x63,				//!< Socket is not connected.
        CBIOSERR_HANDSHAKE					= 0x62,				//!< Server returns unexpected data during connection.
        CBIOSERR_WRONG_SRV_PASSWD			= 0x61,				//!< Wrong password is provided to connect RNBO server.
        CBIOSERR_CONN_REFUSED				= 0x60,				//!< Not able to connect to the Server.

        CBIOSERR_NOT_IMPLEMENTED			= 0x40,				//!< That parameter is not implemented.
        CBIOSERR_INVALID_HANDLE				= 0x3A,				//!< An invalid box hadle ist used.
        CBIOSERR_NO_FREE_LICENCE			= 0x39,				//!< No more licences available.
        CBIOSERR_CRC_ERROR					= 0x38,				//!< Corrupted EEPROM content.
        CBIOSERR_NO_SPACE					= 0x37,				//!< NOT_USED.
        CBIOSERR_NOT_LICENCED				= 0x36,				//!< The feature is not licenced for this box (e.g. less RAM size for XL box or XL file on XS box).

        CBIOSERR_NOT_INITIALIZED			= 0x35,				//!< Parameter/file is encrypted or licenced, needs admin login.
        CBIOSERR_WRONG_KEY					= 0x34,				//!< Source object was encrypted with another key.
        CBIOSERR_WRONG_SIGNATURE			= 0x33,				//!< Source object was signed by another key.
        CBIOSERR_LOCK_TIMEOUT				= 0x32,				//!< Box was in use more than 20 secondes.
        CBIOSERR_NOT_EXTENDED_MODE			= 0x31,				//!< NOT_USED.
        CBIOSERR_EXTENDED_MODE				= 0x30,				//!< The function is not supported in extended mode.
        CBIOSERR_BOX_NOT_LOGGED				= 0x2F,				//!< Box is not signed in.
        CBIOSERR_BOX_ALREADY_LOGGED			= 0x2E,				//!< Box is already logged in.
        CBIOSERR_APP_ALREADY_EXISTS			= 0x2D,				//!< RAM1 open failes because an application with same CreatorID and ApplicationID already exists.
        CBIOSERR_NO_SPACE_IN_RAM3			= 0x2C,				//!< File is too big for RAM3 region.
        CBIOSERR_NO_SPACE_IN_RAM2			= 0x2B,				//!< File is too big for RAM2 region.
        CBIOSERR_NO_SPACE_IN_RAM1			= 0x2A,				//!< File is too big for RAM1 region.

        CBIOSERR_CORRUPTED_DATA				= 0x29,				//!< Corrupted EEPROM data.
        CBIOSERR_BOX_NOT_FORMATTED			= 0x28,				//!< Box is not formatted.
        CBIOSERR_OUT_OF_RANGE				= 0x27,				//!< Function parameter is out of valid range.
        CBIOSERR_BOX_NOT_SUPPORTED			= 0x26,				//!< Box is not supported in this model or the function is not supported.
        CBIOSERR_APP_NOT_FOUND				= 0x25,				//!< Entry with such CreatorID and AppID was not found.
        CBIOSERR_BOX_NOT_FOUND				= 0x24,				//!< Box with such serial number is not found.
        CBIOSERR_TOO_MANY_BOXES_OPEN		= 0x23,				//!< Too many boxes open.
        CBIOSERR_BOX_ALREADY_OPENED			= 0x22,				//!< Access to box is already open.
        CBIOSERR_BOX_NOT_OPENED				= 0x21,				//!< NOT_USED.

        /// let's put there CryptoBox 2 specific errors */
        CBIOSCBU2_ERR_CRYPTO_FAILED         = 0x1034,
        CBIOSCBU2_ERR_KEY_NOTINITIALIZED    = 0x1033,
        CBIOSCBU2_ERR_KEY_LOCKED            = 0x1032,

        CBIOSCBU2_ERR_RAM5_NOT_EXIST        = 0x1031,
        CBIOSCBU2_ERR_RAM4_NOT_EXIST        = 0x1030,

        CBIOSCBU2_ERR_LOAD_FIRMWARE         = 0x1020,
        CBIOSCBU2_ERR_CONFIG_LOCKED         = 0x1010,

        CBIOSCBU2_ERR_NO_SPACE_IN_RAM5		= 0x0202,
        CBIOSCBU2_ERR_NO_SPACE_IN_RAM4      = 0x0201,

        /// let's put there generic CryptoBox errors */
        CBIOSERR_NO_MEMORY					= 0x09,
        CBIOSERR_EXT_ERROR					= 0x08,				//!< NOT_USED.
        CBIOSERR_BOX_IS_LOCKED				= 0x07,
        CBIOSERR_RAM3_NOT_EXIST				= 0x06,				//!< RAM3 disabled on that box.
        CBIOSERR_RAM2_NOT_EXIST				= 0x05,				//!< RAM2 disabled on that box.
        CBIOSERR_RAM1_NOT_EXIST				= 0x04,				//!< RAM1 disabled on that box.
        CBIOSERR_WRONG_PARAM				= 0x03,				//!< An invalid parameter was used.
        CBIOSERR_NOT_LOGGED					= 0x02,				//!< The function needs a login.
        CBIOSERR_NOT_FOUND					= 0x01				//!< Box with such serial number is not found.
    };

    namespace RFP
    {
    /// <summary>
    /// IMPORTANT NOTE: this must be kept this exact order so that DoSet, DoInc, ... return
    /// which data object they represent
    /// </summary>
    public enum ActionType
    {
        //! values for data objects functions
        DO_SET                  = 1,    //!< data object function - set
        /// <summary>
        /// The numbers are fixed at 1 to 6 in this order; renumbering changes which action a
        /// returned value maps to.
        /// </summary>
        DO_INC                  = 2,    //!< data object function - increase the value
        DO_DEC                  = 3,    //!< data object function - decrease the value
        DO_CLEAR                = 4,    //!< data object function - clear the value
        DO_UNLIMITED            = 5,    //!< data object function - unlimited
        DO_VERIFY               = 6     //!< data object function - verify
    }
    }

} // namespace CBIOS4NET
