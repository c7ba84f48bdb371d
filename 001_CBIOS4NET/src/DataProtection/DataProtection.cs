using System;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Collections.Generic;
using CBIOS4NET;

namespace DataProtection
{
/// <summary>
/// Represents encryption key and defines its properties
/// </summary>
public enum DPEncryptionKeyType
{
    /// <summary>
    /// Encrypts/Decrypts data with Rijndael-256 algorithm in OFB mode. Key length and initialization
    /// vector length are both restricted to 256 bits (32 bytes)
    /// </summary>
    RIJNDAEL_256_OFB = 0
}

/// <summary>
/// Defines possible error codes for SMRX_DP_... functions
/// <seealso cref="DataProtection.DPException"/>
/// </summary>
public enum DPErrorCode
{
	DR_NO_MEMORY = 1,
	DR_FILTER_ALREADY_EXISTS = 2,
    DR_FILTERS_TABLE_FULL = 3,
    DR_NOT_USED_01 = 4,
    DR_INVALID_FILTER_HANDLE = 5,
    DR_FILTER_NOT_FOUND = 6,
    DR_FILTER_FOR_ANOTHER_PID = 7,
    DR_MULTIPLY_FILTERS_FOUND = 8,
    DR_FILE_NOT_FOUND = 37,
    DR_FILT_FILE_NOT_FOUND = 9,
    DR_FILT_FILEOBJ_NOT_FOUND = 10,
    DR_WRONG_PROCESS = 11,
    DR_ACCESS_DENIED = 12,
    DR_WRONG_PARAMETERS = 13,
    DR_RECORD_ALREADY_EXISTS = 14,
    DR_UNEXPECTED = 15,
    DR_NOT_LOADED = 16,
    DR_WRONG_INTERFACE_VERSION = 17,
    DR_INTERNAL = 18,
    DR_ALREADY_LOADED = 19,
    DR_BUSY = 20,
    DR_FILE_IS_IN_USE = 41,
    DR_WRONG_MEDIA = 40,
	DR_FILTER_BUSY = 39,
	DR_FILE_NOT_PURGED = 38,
	DR_WRONG_FILTER_BOTH_PROCESS = 36,
    DR_WRONG_FILTER_PROCESS = 35,
    DR_WRONG_FILTER_CTL_PROCESS = 34,
    DR_PROCESS_TERMINATED = 33,
    DR_PROCESS_NOT_FOUND = 32,
    DR_TIMEOUT = 48,
    READ_SRC_FILE = 512,
    API_INTERNAL = 513,
    WRITE_DEST_FILE = 514,
    WRITE_SIGN_FILE = 515,
    READ_SIGN_FILE = 516,
    NOT_SIGNED_FILE = 517,
    NO_SUCH_ENCR_ALGORITHM = 518,
    FILTER_ALREADY_STARTED = 768,
    UNACTIVE_FILTER_USE = 769,
    UNSUPPORTED_KEY = 770
};

/// <summary>
/// Errors raised by this wrapper itself, numbered after the DPErrorCode values.
/// </summary>
public enum DSCode
{
    /// <summary>
    /// The encryption key value is not 32 bytes long.
    /// </summary>
    DP_NO_VALUE = 771
}

/// <summary>
/// Represents file filter. It points to the file to be encrypted/decrypted and optionaly
/// defines where to put information about the creator. The signature is created for the 
/// encrypted file and saved to the creator information.
/// </summary>
public partial class DPFilter : IDisposable
{
	//Creates the filter
	public DPFilter(string encryptedFile, DPEncryptionKey encrKey, string signatureFile)
	{
        // A zero handle means "not started"; IsActive and every state check depend on this
        // sentinel.
        filterHandle = 0;
        _process = null;
        _encryptedFile = encryptedFile;
        _key = encrKey;

		// Clone reads this flag to pick the constructor, so it must match whether a signature file
		// was supplied.
		_createSignature = true;
        _signatureFile = signatureFile;		
	}

	//Creates the filter without a signature.
 	public DPFilter(string encryptedFile, DPEncryptionKey encrKey)
	{
        filterHandle = 0;
        _process = null;
        _encryptedFile = encryptedFile;
        _createSignature = false;
		_key = encrKey;
	}

	//Creates a copy of the filter
    public DPFilter Clone()
    {
		// Only the file, key and signature settings are copied; the handle and owning process are
		// not, so a clone always starts inactive.
		if (_createSignature)
			return new DPFilter(_encryptedFile, _key, _signatureFile);
		else
			return new DPFilter(_encryptedFile, _key);
    }
    
    //Indicates whether the filter is active or not.
    public virtual bool IsActive
	{
		// Stop and DPProcess.StopFiltering reset the handle to zero, which is what turns this back
		// to false.
		get { return filterHandle != 0; }
	}

    //Suspends filtering
    public void Suspend(uint timeout)
    {
        // An inactive filter never reaches the native call; it throws UNACTIVE_FILTER_USE instead.
        if (IsActive)
            DPException.Verify(NativeMethods.SMRX_DP_SuspendFiltering(filterHandle, timeout));
        else
            throw new DPException((int)DPErrorCode.UNACTIVE_FILTER_USE);

    }
    
    //Resumes filtering
    public void Resume()
	{
        if (IsActive)
            DPException.Verify(NativeMethods.SMRX_DP_ResumeFiltering(filterHandle));
        else
            throw new DPException((int)DPErrorCode.UNACTIVE_FILTER_USE);

    }

    //Stops and deletes the filter. The filter cannot be used until started again.
    public void Stop(uint timeout)
	{
        if (IsActive)
        {
            // Verify throws on a failing native result, so on failure the filter keeps its handle
            // and stays in its process list.
            DPException.Verify(NativeMethods.SMRX_DP_StopFiltering(filterHandle, timeout));
            // The filter leaves its owner's list before the back reference is cleared, because the
            // removal goes through _process.
            _process._filters.Remove(this);
            _process = null;
            filterHandle = 0;
        }
        else
            throw new DPException((int)DPErrorCode.UNACTIVE_FILTER_USE);

    }

    #region IDisposable Members

    protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
        if (disposing)
        {
            // Only an active filter is stopped, with a fixed 1000 timeout; a Stop failure
            // propagates out of Dispose.
            if (IsActive)
                Stop(1000);
        }
    }

    public void Dispose()
    {
        // let exceptions propagate up - we do not want to swallow exceptions thrown by managed code
        Dispose(true);
        // There is no finalizer to suppress work in, but derived classes may add one.
        GC.SuppressFinalize(this);
    }

    #endregion

    /// <summary>
    /// Starts the filter for the process: the key is saved into the native key structure, whose
    /// buffer is freed in all cases, and the handle the driver returns is kept.
    /// </summary>
    internal unsafe void Start(DPProcess process, uint timeout)
    {
        if (IsActive)
            throw new DPException((int)DPErrorCode.FILTER_ALREADY_STARTED);
        SMRX_DP_ENCR_KEY_INFO info;
        _key.Save(&info);
        try
        {
            uint handle;
            DPException.Verify(NativeMethods.SMRX_DP_StartFiltering((uint)process._process.Id, _encryptedFile,
                _createSignature ? _signatureFile : null, &info, timeout, out handle));
            filterHandle = handle;
        }
        finally
        {
            DPEncryptionKey.FreeMem(&info);
        }
    }

    protected DPEncryptionKey _key;
    protected string _encryptedFile;
    protected bool _createSignature;
    protected string _signatureFile;
    internal uint filterHandle;
    internal DPProcess _process;
}

/// <summary>
/// Provides access to filter control routines, which allow to change the state of the encryption
/// filters.
/// </summary>
public class DPProcess : IDisposable
{
    public DPProcess(Process process)
    {
        _filters = new List<DPFilter>();
        _process = process;
    }

    //Add new filter to the collection of active filters.
    public void AddFilter(DPFilter filter, uint timeout)
    {
        // Start runs first, so if it throws, the filter is neither added to the list nor linked
        // back to this process.
        filter.Start(this, timeout);
        _filters.Add(filter);

        filter._process = this;
    }

    //Suspends all active filters. 
    public void SuspendFiltering()
    {
        // This acts on the process ID natively, so it reaches every filter of that process, not
        // only those in _filters.
        DPException.Verify(NativeMethods.SMRX_DP_SuspendAllFilters((uint)_process.Id));
    }
    
    //Resumes all filters.
    public void ResumeFiltering()
    {
        DPException.Verify(NativeMethods.SMRX_DP_ResumeAllFilters((uint)_process.Id));
    }
    
    //Stops all filters.
    public void StopFiltering()
    {
        DPException.Verify(NativeMethods.SMRX_DP_StopAllFilters((uint)_process.Id));

        // Runs only after the native stop succeeded; it detaches every tracked filter so each
        // reports inactive and no longer points at this list.
        for (int i = 0; i < _filters.Count; i++)
        {
            _filters[i].filterHandle = 0;
            _filters[i]._process = null;
        }

        _filters.Clear();
    }
   
    #region IDisposable Members

    protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
    {
        if (disposing)
        {
            // This stops all filters of the process even when none were added through this object.
            StopFiltering();
        }
    }

    public void Dispose()
    {
        // let exceptions propagate up - we do not want to swallow exceptions thrown by managed code
        Dispose(true);
        GC.SuppressFinalize(this);
    }

    #endregion
    internal List<DPFilter> _filters;
    internal Process _process;
};
}
