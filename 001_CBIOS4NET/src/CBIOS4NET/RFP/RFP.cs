using System;
using System.Collections;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace CBIOS4NET.RFP
{
    /// <summary>
    /// A single parameter of a remote request.
    /// </summary>
    public class RequestParameter : IDisposable
    {
        private Guid _guid;
        private byte[] _value;
        private bool _encrypted;
        private unsafe byte* _data;

        /// <summary>
        /// Each call allocates a new native buffer and copies Value into it. _data is overwritten,
        /// so calling this twice without free_data leaves the first buffer unreleased.
        /// </summary>
        internal unsafe byte* get_data()
        {
            // An empty Value asks the allocator for 0 bytes. The copy then writes nothing.
            void* vp = NativeMethods.AllocNative((uint)Value.Length);
            _data = (byte*)vp;
            IntPtr p = new IntPtr(vp);
            Marshal.Copy(Value, 0, p, Value.Length);
            return _data;
        }

        /// <summary>
        /// free_data and Dispose both null _data after deleting it, so calling them in any order
        /// releases the buffer only once.
        /// </summary>
        internal unsafe void free_data()
        {
            if (_data != null)
            {
                NativeMethods.FreeNative(_data);
                _data = null;
            }
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="RequestParameter"/> class.
        /// </summary>
        /// <param name="guid">The parameter identifier.</param>
        /// <param name="value">The parameter value.</param>
        /// <param name="encrypted">Whether the parameter is encrypted.</param>
        public unsafe RequestParameter(Guid guid, byte[] value, bool encrypted)
        {
            _guid = guid;
            _value = value;
            _encrypted = encrypted;
            _data = null;
        }

        /// <summary>
        /// Gets or sets the parameter identifier.
        /// </summary>
        public virtual Guid Guid
        {
            get { return _guid; }
            set { _guid = value; }
        }

        /// <summary>
        /// Gets or sets the parameter value.
        /// </summary>
        public virtual byte[] Value
        {
            get { return _value; }
            set { _value = value; }
        }

        /// <summary>
        /// Gets or sets a value indicating whether the parameter is encrypted.
        /// </summary>
        public virtual bool Encrypted
        {
            get { return _encrypted; }
            set { _encrypted = value; }
        }

        /// <summary>
        /// Releases the native buffer of the parameter.
        /// </summary>
        protected virtual unsafe void Dispose(bool disposing)
        {
            // The native buffer is released only on explicit Dispose. There is no finalizer path.
            if (disposing)
            {
                if (_data != null)
                {
                    NativeMethods.FreeNative(_data);
                    _data = null;
                }
            }
        }

        /// <summary>
        /// Releases the native buffer of the parameter.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// A loaded remote request.
    /// </summary>
    public partial class Request : IRequestBaseParameters, IDisposable
    {
        /// <summary>
        /// This is the native request handle. Null means no request is loaded.
        /// </summary>
        private unsafe void* hRequest;
        internal uint? _transactionMark;
        internal uint? _userId;
        internal uint? _userParameter;
        internal uint? _projectId;
        /// <summary>
        /// These fields are nullable because a request may lack any of them. FreeRequest resets
        /// them to null.
        /// </summary>
        internal RequestEncryptionMask _mask;

        /// <summary>
        /// Initializes a new instance of the <see cref="Request"/> class and loads the request data with the specified keys.
        /// </summary>
        public unsafe Request(byte[] data, DecryptKeys keys)
        {
            // The handle is set to null before Load, so Load does not see a leftover handle.
            hRequest = null;
            Load(data, keys);
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="Request"/> class and loads the request data.
        /// </summary>
        public unsafe Request(byte[] data)
        {
            hRequest = null;
            Load(data, null);
        }

        /// <summary>
        /// Creates an instance of the <see cref="Request"/> class.
        /// </summary>
        public unsafe Request()
        {
            hRequest = null;
        }

        /// <summary>
        /// Loads the request data.
        /// </summary>
        public void Load(byte[] data)
        {
            Load(data, null);
        }

        /// <summary>
        /// Loads the request data; keys may be null. The fields the request carries, as its mask
        /// says, are filled and the others stay null.
        /// </summary>
        public unsafe void Load(byte[] data, DecryptKeys keys)
        {
            FreeRequest();
            byte[] pub = keys == null ? null : keys.RSAUserPublicKey;
            byte[] priv = keys == null ? null : keys.RSADistribPrivateKey;
            void* h = null;
            RFP_REQUEST_INFO info;
            CBIOSException.Verify(NativeMethods.RFP_RequestLoad(data, (uint)data.Length, pub, pub == null ? 0u : (uint)pub.Length,
                priv, priv == null ? 0u : (uint)priv.Length, &h, &info));
            hRequest = h;
            _mask = (RequestEncryptionMask)info.Mask;
            if (CheckMask(info.Mask, (uint)RequestEncryptionMask.REQUEST_TRANS_MARK))
                _transactionMark = info.TransactionMark;
            if (CheckMask(info.Mask, (uint)RequestEncryptionMask.REQUEST_USER_ID))
                _userId = info.UserId;
            if (CheckMask(info.Mask, (uint)RequestEncryptionMask.REQUEST_PROJ_ID))
                _projectId = info.ProjectId;
            if (CheckMask(info.Mask, (uint)RequestEncryptionMask.REQUEST_PARAM))
                _userParameter = info.UserParameter;
        }

        /// <summary>
        /// Gets the transaction mark.
        /// </summary>
        public virtual uint? TransactionMark
        {
            get { return _transactionMark; }
        }

        /// <summary>
        /// Gets the user ID.
        /// </summary>
        public virtual uint? UserId
        {
            get { return _userId; }
        }

        /// <summary>
        /// Gets the project ID.
        /// </summary>
        public virtual uint? ProjectId
        {
            get { return _projectId; }
        }

        /// <summary>
        /// Gets the user parameter.
        /// </summary>
        public virtual uint? UserParameter
        {
            get { return _userParameter; }
        }

        /// <summary>
        /// Gets the mask of the request fields that are not encrypted.
        /// </summary>
        public virtual RequestEncryptionMask NotEncryptedMask
        {
            get { return _mask; }
        }

        /// <summary>
        /// The handle is set to null only after a successful free. If the native free fails, Verify
        /// throws and the fields below are not reset.
        /// </summary>
        private unsafe void FreeRequest()
        {
            if (hRequest != null)
            {
                CBIOSException.Verify(NativeMethods.RFP_RequestFree(hRequest));
                hRequest = null;
            }
            // The fields are cleared so values from a previous load cannot appear after the
            // request is freed or reloaded.
            _mask = RequestEncryptionMask.REQUEST_NONE;
            _userId = null;
            _userParameter = null;
            _transactionMark = null;
            _projectId = null;
        }

        /// <summary>
        /// This is true only when every bit of pattern is set in mask. A pattern of 0 always
        /// matches.
        /// </summary>
        private bool CheckMask(uint mask, uint pattern)
        {
            return (mask & pattern) == pattern;
        }

        /// <summary>
        /// Releases the loaded request.
        /// </summary>
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                FreeRequest();
            }
        }

        /// <summary>
        /// Releases the loaded request.
        /// </summary>
        public void Dispose()
        {
            Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Builds remote requests from a collection of parameters.
    /// </summary>
    public partial class RequestBuilder : RequestBaseParameters, ICollection<RequestParameter>
    {
        /// <summary>
        /// Parameters are kept in insertion order, and that order is passed to MakeRequestCore.
        /// Duplicates and nulls are not rejected.
        /// </summary>
        private List<RequestParameter> _parameters;

        /// <summary>
        /// Creates an empty builder.
        /// </summary>
        public RequestBuilder()
        {
            _parameters = new List<RequestParameter>();
        }

        /// <summary>
        /// Builds the request on tc, which it then ends: for the box's licence number and
        /// developer id, with the base parameters that are set, the user password and every
        /// parameter's id, flag and value.
        /// </summary>
        private static unsafe byte[] MakeRequestCore(ThreadContext tc, BoxInfo box, IRequestBaseParameters baseParams, string UPW, RequestParameter[] @params)
        {
            if (tc.InvokeRequired)
            {
                try
                {
                    return (byte[])tc.Invoke(new MakeRequestCoreDeleg(MakeRequestCore), new object[] { tc, box, baseParams, UPW, @params });
                }
                finally
                {
                    tc.Dispose();
                }
            }
            byte[] upw = Cryptobox.PasswordBytes(UPW);
            uint boxName = (uint)box.BoxName;
            uint developerId = (uint)box.DeveloperID;
            // Only the parameters that are set can be used.
            uint mask = (uint)baseParams.NotEncryptedMask;
            if (!baseParams.UserId.HasValue) mask &= ~(uint)RequestEncryptionMask.REQUEST_USER_ID;
            if (!baseParams.ProjectId.HasValue) mask &= ~(uint)RequestEncryptionMask.REQUEST_PROJ_ID;
            if (!baseParams.UserParameter.HasValue) mask &= ~(uint)RequestEncryptionMask.REQUEST_PARAM;
            RFP_REQUEST_PARAM[] native = new RFP_REQUEST_PARAM[@params.Length];
            try
            {
                for (int i = 0; i < @params.Length; i++)
                {
                    byte[] guid = @params[i].Guid.ToByteArray();
                    _GUID g;
                    Marshal.Copy(guid, 0, (IntPtr)(&g), guid.Length);
                    native[i].Guid = g;
                    native[i].Encrypted = @params[i].Encrypted ? 1u : 0u;
                    native[i].Length = (uint)@params[i].Value.Length;
                    native[i].Data = @params[i].get_data();
                }
                uint size = 0;
                for (byte[] request = null; ; request = new byte[size])
                {
                    CBIOSException.Verify(NativeMethods.RFP_MakeRequest(boxName, developerId, mask,
                        baseParams.UserId ?? 0, baseParams.ProjectId ?? 0, baseParams.UserParameter ?? 0,
                        upw, upw == null ? 0u : (uint)upw.Length, native, (uint)native.Length, request, ref size));
                    if (request != null)
                        return request;
                }
            }
            finally
            {
                for (int i = 0; i < @params.Length; i++)
                    @params[i].free_data();
            }
        }

        /// <summary>
        /// Makes a request for the specified box.
        /// </summary>
        public static byte[] MakeRequest(BoxInfo box, IRequestBaseParameters baseParams, string UPW, params RequestParameter[] @params)
        {
            // Each request is built on a new ThreadContext.
            return MakeRequestCore(new ThreadContext(), box, baseParams, UPW, @params);
        }

        /// <summary>
        /// Makes a request for the specified box from the parameters of this builder.
        /// </summary>
        public byte[] MakeRequest(BoxInfo box, string UPW)
        {
            // The parameters are copied to an array, so changes to the builder after this call do
            // not affect the request being made.
            RequestParameter[] parameters = new RequestParameter[Count];
            CopyTo(parameters, 0);
            // The builder itself supplies the base parameters.
            return MakeRequestCore(new ThreadContext(), box, this, UPW, parameters);
        }

        /// <summary>
        /// Adds a parameter.
        /// </summary>
        public virtual void Add(RequestParameter item)
        {
            _parameters.Add(item);
        }

        /// <summary>
        /// Removes all parameters.
        /// </summary>
        public virtual void Clear()
        {
            _parameters.Clear();
        }

        /// <summary>
        /// Determines whether the builder contains the parameter.
        /// </summary>
        public virtual bool Contains(RequestParameter item)
        {
            return _parameters.Contains(item);
        }

        /// <summary>
        /// Copies the parameters to an array.
        /// </summary>
        public virtual void CopyTo(RequestParameter[] array, int arrayIndex)
        {
            _parameters.CopyTo(array, arrayIndex);
        }

        /// <summary>
        /// Gets the number of parameters.
        /// </summary>
        public virtual int Count
        {
            get { return _parameters.Count; }
        }

        /// <summary>
        /// Gets a value indicating whether the collection is read-only.
        /// </summary>
        public virtual bool IsReadOnly
        {
            get { return false; }
        }

        /// <summary>
        /// Removes a parameter.
        /// </summary>
        public virtual bool Remove(RequestParameter item)
        {
            return _parameters.Remove(item);
        }

        /// <summary>
        /// Returns an enumerator over the parameters.
        /// </summary>
        public virtual IEnumerator<RequestParameter> GetEnumerator()
        {
            return _parameters.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }

        private delegate byte[] MakeRequestCoreDeleg(ThreadContext tc, BoxInfo box, IRequestBaseParameters baseParams, string UPW, RequestParameter[] @params);
    }
}
