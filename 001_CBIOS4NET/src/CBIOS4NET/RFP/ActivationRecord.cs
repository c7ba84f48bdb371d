/*
 * Describes activation steps in managed form and turns a set of them into an activation code. Each
 * step class fixes a data object type, limits which actions it accepts and renders its value as a
 * byte payload. Records group steps under an app id, and ActivationRecordEx adds an update mode
 * plus new and expected RAM sizes. ActivationSequenceBuilder runs the build on a fresh
 * ThreadContext: CreateMap registers one data object per supported step in a temporary partition
 * and saves the native reference map. The records, a flat step table and one concatenated payload
 * buffer then go to RFP_MakeActivationCode, which is called once for the size and once to fill the
 * code.
 */
using System;
using System.Collections.Generic;
using System.Text;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using System.ComponentModel;

namespace CBIOS4NET.RFP
{
    #region Activation sequence steps
    /// <summary>
    /// Base of every step. MakeActivationCodeCore reads the internal fields directly, and a
    /// subclass's Data getter may set _dwParameter.
    /// </summary>
    public abstract class ActivationRecordStep
    {
        internal DataObjectType _doType;
        internal ActionType _actionType;

        /// <summary>
        /// Handle, RAM and Offset are used both for the native reference made in CreateMap and in
        /// the step table entry.
        /// </summary>
        internal uint _handle;
        // Step attributes
        internal uint _dwParameter;
        internal RAM _ram;
        internal abstract byte[] Data { get; }
        internal uint _offset;

        public virtual uint Handle
        {
            get { return _handle; }
            set { _handle = value; }
        }

        public virtual uint Offset
        {
            get { return _offset; }
            set { _offset = value; }
        }

        public virtual RAM RamNumber
        {
            get { return _ram; }
            set { _ram = value; }
        }
    }
    /// <summary>
    /// Expiration date step with two exclusive inputs: an absolute date for DO_SET, or a day count
    /// for any other action.
    /// </summary>
    public class StepExpirationDate : ActivationRecordStep
    {
        public StepExpirationDate()
        {
            _doType = DataObjectType.DOExpirationDate;
        }
        private System.DateTime _date;
        private uint? _days;
        public virtual System.DateTime ExpirationDate
        {
            get
            {
                return _date;
            }
            // The date can be set only while Action is DO_SET; any other action makes this setter
            // throw.
            set
            {
                if (_actionType == ActionType.DO_SET)
                    _date = value;
                else
                    throw new ArgumentException("Use of ExpirationDate property is allowed with Action = ActionType.DO_SET only.");
            }
        }
        public virtual uint? DaysCount
        {
            get
            {
                return _days;
            }
            // Mirror of the date rule: a day count is accepted for any action except DO_SET.
            set
            {
                if (_actionType != ActionType.DO_SET)
                    _days = value;
                else
                    throw new ArgumentException("illegal");
            }
        }
        public virtual ActionType Action
        {
            get
            {
                return _actionType;
            }
            // Switching action resets the input the new action does not use. DO_SET puts the day
            // count to 0, and any other action puts the date to the current local time.
            set
            {
                if (value == ActionType.DO_SET)
                {
                    _days = new uint?(0);
                }
                else
                    _date = System.DateTime.Now;
                _actionType = value;
            }
        }
        internal override byte[] Data
        {
            get 
            {
                if (Action == ActionType.DO_SET)
                {
                    // The date travels as ASCII text in the en-GB format dd MMM yyyy, that is a
                    // two-digit day, the abbreviated month name and a four-digit year. The
                    // parameter is forced to 0 in this case.
                    byte[] buf = System.Text.Encoding.ASCII.GetBytes(ExpirationDate.ToString("dd MMM yyyy", new System.Globalization.CultureInfo("en-GB", true)));
                    _dwParameter = 0;
                    return buf;
                }
                else if (_days.HasValue)
                    return BitConverter.GetBytes(_days.Value);
                // A day count set to null leaves an empty payload, giving a step with data length
                // 0.
                return new byte[0];
            }
        }
    }
    /// <summary>
    /// Day counter step: any action is accepted and the payload is always the four bytes of Value.
    /// </summary>
    public class StepNumberOfDays : ActivationRecordStep
    {
        public StepNumberOfDays()
        {
            _doType = DataObjectType.DONumberOfDays;
        }
        private uint _days;
        public virtual uint Value
        {
            get
            {
                return _days;
            }
            set
            {
                _days = value;
            }
        }
        public virtual ActionType Action
        {
            get
            {
                return _actionType;
            }
            set
            {
                _actionType = value;
            }
        }
        internal override byte[] Data
        {
            get
            {
                // Four bytes in machine byte order: Value 7 becomes 07 00 00 00 on a little-endian
                // machine.
                return BitConverter.GetBytes(_days);
            }
        }
    }
    /// <summary>
    /// Time step: Value is sent as four bytes like the day counter, and Action is not restricted.
    /// </summary>
    public class StepTimeAllowed : ActivationRecordStep
    {
        public StepTimeAllowed()
        {
            _doType = DataObjectType.DOTimeAllowed;
        }
        private uint _time;
        public virtual uint Value
        {
            get
            {
                return _time;
            }
            set
            {
                _time = value;
            }
        }
        public virtual ActionType Action
        {
            get
            {
                return _actionType;
            }
            set
            {
                _actionType = value;
            }
        }
        internal override byte[] Data
        {
            get
            {
                return BitConverter.GetBytes(_time);
            }
        }
    }

    /// <summary>
    /// Run counter step; its Action setter refuses DO_VERIFY and accepts every other value.
    /// </summary>
    public class StepRunCounter : ActivationRecordStep
    {
        public StepRunCounter()
        {
            _doType = DataObjectType.DORunCounter;
        }
        private uint _counter;
        public virtual uint Value
        {
            get
            {
                return _counter;
            }
            set
            {
                _counter = value;
            }
        }
        public virtual ActionType Action
        {
            get
            {
                return _actionType;
            }
            set
            {
                if (value == ActionType.DO_VERIFY)
                    throw new ArgumentException("Not allowed");
                _actionType = value;
            }
        }
        internal override byte[] Data
        {
            get
            {
                return BitConverter.GetBytes(_counter);
            }
        }
    }
    /// <summary>
    /// Plain 32-bit value step that always sets; Value becomes the four-byte payload.
    /// </summary>
    public class StepDWORD : ActivationRecordStep
    {
        public StepDWORD()
        {
            _doType = DataObjectType.DODWORD;
            // This step has no Action property; it always sets.
            _actionType = ActionType.DO_SET;
        }
        private uint _value;
        public virtual uint Value
        {
            get
            {
                return _value;
            }
            set
            {
                _value = value;
            }
        }
        internal override byte[] Data
        {
            get
            {
                return BitConverter.GetBytes(_value);
            }
        }
    }
    /// <summary>
    /// Password step limited to DO_SET or DO_VERIFY; the plain text is sent as ASCII bytes.
    /// </summary>
    public class StepPasswordHash : ActivationRecordStep
    {
        public StepPasswordHash()
        {
            _doType = DataObjectType.DOPasswordHash;
        }
        private string _password;
        public virtual string Value
        {
            get
            {
                return _password;
            }
            set
            {
                _password = value;
            }
        }
        public virtual ActionType Action
        {
            get
            {
                return _actionType;
            }
            set
            {
                if ((value != ActionType.DO_SET) && (value != ActionType.DO_VERIFY))
                    throw new ArgumentException("Not allowed");
                _actionType = value;
            }
        }
        internal override byte[] Data
        {
            get
            {
                // Characters outside ASCII become '?' (0x3F), so a password containing é is sent
                // with a question mark in its place. A null Value makes GetBytes throw
                // ArgumentNullException when the code is built.
                return System.Text.Encoding.ASCII.GetBytes(_password);
            }
        }
    }
    /// <summary>
    /// App name hash step: the path string itself is the payload, as ASCII bytes, and only DO_SET
    /// or DO_VERIFY is allowed.
    /// </summary>
    public class StepAppNameHash : ActivationRecordStep
    {
        public StepAppNameHash()
        {
            _doType = DataObjectType.DOAppHash;
        }
        private string _path;
        public virtual string Value
        {
            get 
            {
                return _path;
            }
            set
            {
                _path = value;
            }
        }
        public virtual ActionType Action
        {
            get
            {
                return _actionType;
            }
            set
            {
                if ((value != ActionType.DO_SET) && (value != ActionType.DO_VERIFY))
                    throw new ArgumentException("Not allowed");

                _actionType = value;
            }
        }
        internal override byte[] Data
        {
            get
            {
                return System.Text.Encoding.ASCII.GetBytes(_path);
            }
        }
    }
    /// <summary>
    /// Same shape as StepAppNameHash but typed DOAppCRC; the payload is likewise the ASCII bytes of
    /// the path.
    /// </summary>
    public class StepAppCRC : ActivationRecordStep
    {
        public StepAppCRC()
        {
            _doType = DataObjectType.DOAppCRC;
        }
        private string _path;
        public virtual string Value
        {
            get
            {
                return _path;
            }
            set
            {
                _path = value;
            }
        }
        public virtual ActionType Action
        {
            get
            {
                return _actionType;
            }
            set
            {
                if ((value != ActionType.DO_SET) && (value != ActionType.DO_VERIFY))
                    throw new ArgumentException("Not allowed");
                _actionType = value;
            }
        }
        internal override byte[] Data
        {
            get
            {
                return System.Text.Encoding.ASCII.GetBytes(_path);
            }
        }

    }
    /// <summary>
    /// Memory block step that always sets; the array and an offset are supplied together through
    /// SetMemory.
    /// </summary>
    public class StepMemory : ActivationRecordStep
    {
        public StepMemory()
        {
            _doType = DataObjectType.DOMemory;
            // This step has no Action property; it always sets.
            _actionType = ActionType.DO_SET;
        }
        private byte[] _memory;

        private uint _internalOffset;

        /// <summary>
        /// Keeps a reference to the caller's array, not a copy, so later changes to it are sent.
        /// The offset goes into the step parameter, not into Offset, which stays the data object's
        /// own position.
        /// </summary>
        public void SetMemory(byte[] value, uint offset)
        {
            _memory = value;
            _dwParameter = offset;
        }
        /// <summary>
        /// Same as SetMemory(value, 0): the block starts at the beginning of the object.
        /// </summary>
        public void SetMemory(byte[] value)
        {
            _memory = value;
            _dwParameter = 0;
        }
        internal override byte[] Data
        {
            get
            {
                byte[] memory = _memory;
                // A missing or zero-length array throws ArgumentException when the payload is read,
                // not when SetMemory is called.
                if (memory != null && memory.Length > 0)
                {
                    return memory;
                }
                throw new ArgumentException("Memory data for StepMemory is not specified.");
            }
        }
    }
    /// <summary>
    /// Network licence step with actions limited to DO_SET, DO_CLEAR and DO_UNLIMITED. Licences is
    /// always sent as four bytes, whatever the action.
    /// </summary>
    public class StepNetLicence : ActivationRecordStep
    {
        public StepNetLicence()
        {
            _doType = DataObjectType.DONetLicence;
        }
        private uint _licences;
        public virtual uint Licences
        {
            get
            {
                return _licences;
            }
            set
            {
                _licences = value;
            }
        }
        /// <summary>
        /// Any other action, such as DO_VERIFY, throws ArgumentException as soon as it is assigned.
        /// </summary>
        public virtual ActionType Action
        {
            get
            {
                return _actionType;
            }
            set
            {
                if ((value != ActionType.DO_SET) && (value != ActionType.DO_CLEAR)
                 && (value != ActionType.DO_UNLIMITED))
                    throw new ArgumentException("Not allowed");

                _actionType = value;
            }
        }
        internal override byte[] Data
        {
            get
            {
                return BitConverter.GetBytes(_licences);
            }
        }
    }
    #endregion

    #region Activation sequence records
    /// <summary>
    /// Ordered list of steps for one app id; the order of the list is the order in which the steps
    /// are written into the code.
    /// </summary>
    public class ActivationRecord : ICollection<ActivationRecordStep>
    {
        private List<ActivationRecordStep> _recordSteps;
        private ushort _wAppId;
        /// <summary>
        /// The steps are copied into a new list, so later changes to the source collection do not
        /// affect the record, though the step objects themselves are shared.
        /// </summary>
        public ActivationRecord(ushort wAppId, IEnumerable<ActivationRecordStep> steps)
        {
            // Create storage for the steps of this app
            _recordSteps = new List<ActivationRecordStep>(steps);
            _wAppId = wAppId;
        }

        /// <summary>
        /// Parameterless form: no steps, and AppId is 0 until set.
        /// </summary>
        public ActivationRecord()
        {
            // Create storage for the steps of this app
            _recordSteps = new List<ActivationRecordStep>();
        }
        public virtual ushort AppId
        {
            get
            {
                return _wAppId;
            }
            set
            {
                _wAppId = value;
            }
        }

        /// <summary>
        /// Positional access used by the builder to walk steps in order; an out-of-range index
        /// throws from the list.
        /// </summary>
        public ActivationRecordStep this[int index]
        {
            get
            {
                return _recordSteps[index];
            }
        }

        #region ICollection<ActivationRecordStep> Members

        /// <summary>
        /// Appends without checks, so the same step object may appear twice and is then written
        /// twice.
        /// </summary>
        public virtual void Add(ActivationRecordStep item)
        {
            _recordSteps.Add(item);
        }

        public virtual void Clear()
        {
            _recordSteps.Clear();
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Contains(ActivationRecordStep item)
        {
            return _recordSteps.Contains(item);
        }

        public virtual void CopyTo(ActivationRecordStep[] array, int arrayIndex)
        {
            _recordSteps.CopyTo(array, arrayIndex);
        }

        public virtual int Count
        {
            get 
            {
                return _recordSteps.Count;
            }
        }

        public virtual bool IsReadOnly
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get 
            {
                return false;
            }
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Remove(ActivationRecordStep item)
        {
            return _recordSteps.Remove(item);
        }

        #endregion

        #region IEnumerable<ActivationRecordStep> Members

        public virtual IEnumerator<ActivationRecordStep> GetEnumerator()
        {
            return _recordSteps.GetEnumerator();
        }

        #endregion

        #region IEnumerable Members

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }
        #endregion
    }
    /// <summary>
    /// Record with extra update data: an update mode, three new RAM sizes and three optional
    /// expected sizes.
    /// </summary>
    public class ActivationRecordEx : ActivationRecord
    {
        #region New RAMx size class members
        private uint _newRam1Size;
        private uint _newRam2Size;
        private uint _newRam3Size;
        #endregion

        #region Check RAMx size class members
        /// <summary>
        /// Null means no check: MakeActivationCodeCore sends uint.MaxValue for a null expected
        /// size.
        /// </summary>
        private uint? _checkRam1Size;
        
        private uint? _checkRam2Size;

        private uint? _checkRam3Size;
        #endregion

        #region Update mode class mambers
        private ActivationRecordUpdateMode _mode;
        #endregion

        /// <summary>
        /// Check_Fails is the default update mode; the new RAM sizes start at 0 and the expected
        /// sizes at null.
        /// </summary>
        public ActivationRecordEx()
        {
            _mode = ActivationRecordUpdateMode.Check_Fails;
        }

        public virtual ActivationRecordUpdateMode UpdateMode
        {
            get 
            {
                return _mode;
            }
            set
            {
                _mode = value;
            }
        }

        #region New RAMx sizes
        public virtual uint NewRAM1Size
        {
            get 
            {
                return _newRam1Size;
            }
            set
            {
                _newRam1Size = value;
            }
        }

        public virtual uint NewRAM2Size
        {
            get 
            {
                return _newRam2Size;
            }
            set
            {
                _newRam2Size = value;
            }
        }

        public virtual uint NewRAM3Size
        {
            get 
            {
                return _newRam3Size;
            }
            set
            {
                _newRam3Size = value;
            }
        }
        #endregion
        #region Check RAMx sizes
        public virtual uint? CheckRAM1Size
        {
            get 
            {
                return _checkRam1Size;
            }
            set
            {
                _checkRam1Size = value;
            }
        }
        public virtual uint? CheckRAM2Size
        {
            get 
            {
                return _checkRam2Size;
            }
            set
            {
                _checkRam2Size = value;
            }
        }
        public virtual uint? CheckRAM3Size
        {
            get 
            {
                return _checkRam3Size;
            }
            set
            {
                _checkRam3Size = value;
            }
        }
        #endregion
    }

    /// <summary>
    /// Pair of RSA key blobs handed to the native builder as byte arrays with their lengths. Either
    /// may be null, which is sent as null with length 0.
    /// </summary>
    public class DecryptKeys
    {
        private byte[] _RSAUserPublic;
        private byte[] _RSADistribPrivate;
        public DecryptKeys(byte[] keyRSAUserPublic, byte[] keyRSADistribPrivate)
        {
            _RSAUserPublic = keyRSAUserPublic;
            _RSADistribPrivate = keyRSADistribPrivate;
        }

        public virtual byte[] RSAUserPublicKey
        {
            get
            {
                return _RSAUserPublic;
            }
            set
            {
                _RSAUserPublic = value;
            }
        }
        public virtual byte[] RSADistribPrivateKey
        {
            get
            {
                return _RSADistribPrivate;
            }
            set
            {
                _RSADistribPrivate = value;
            }
        }
    }

    public partial class ActivationSequenceBuilder : ICollection<ActivationRecord>
    {
        /// <summary>
        /// Signature of MakeActivationCodeCore, so that it can be re-entered on the context thread
        /// through Invoke.
        /// </summary>
        private delegate byte[] MakeActivationCodeCoreDeleg(ThreadContext tc, uint transactionMark, DecryptKeys keys, RijndaelCryptKey keySession, RijndaelCryptKey keyPrivate, ActivationRecord[] records);

        /// <summary>
        /// Records in insertion order, which becomes the order in the code.
        /// </summary>
        private List<ActivationRecord> _records;
        private RijndaelCryptKey _keySession;
        private RijndaelCryptKey _keyPrivate;

        public ActivationSequenceBuilder(IEnumerable<ActivationRecord> records)
        {
            // Create storage for the activation records
            _records = new List<ActivationRecord>(records);
        }

        public ActivationSequenceBuilder()
        {
            // Create storage for the activation records
            _records = new List<ActivationRecord>();
        }

        /// <summary>
        /// Each call builds on its own new ThreadContext, which MakeActivationCodeCore disposes
        /// once the marshalled build returns.
        /// </summary>
        public static byte[] MakeActivationCode(uint transactionMark, DecryptKeys keys, RijndaelCryptKey keySession, RijndaelCryptKey keyPrivate, params ActivationRecord[] records)
        {
            return MakeActivationCodeCore(new ThreadContext(), transactionMark, keys, keySession, keyPrivate, records);
        }

        /// <summary>
        /// Variant without Rijndael keys: the session and private keys are both sent as null key
        /// and IV.
        /// </summary>
        public static byte[] MakeActivationCode(uint transactionMark, DecryptKeys keys, params ActivationRecord[] records)
        {
            return MakeActivationCodeCore(new ThreadContext(), transactionMark, keys, null, null, records);
        }
        /// <summary>
        /// Snapshots this builder's records into an array, in list order, and uses the KeySession
        /// and KeyPrivate properties as keys.
        /// </summary>
        public byte[] MakeActivationCode(uint transactionMark, DecryptKeys keys)
        {
            ActivationRecord[] recs = new ActivationRecord[this.Count];
            this.CopyTo(recs, 0);
            return MakeActivationCodeCore(new ThreadContext(), transactionMark, keys, this.KeySession, this.KeyPrivate, recs);
        }
        #region Collection of ActivationRecord objects
        public ActivationRecord this[int index]
        {
            get
            {
                return _records[index];
            }
        }

        /// <summary>
        /// Returns the first record with a matching app id, so later duplicates are not reachable
        /// here; no match throws KeyNotFoundException.
        /// </summary>
        public ActivationRecord GetByAppId(ushort wAppId)
        {
            for (int i = 0; i < _records.Count; i++)
            {
                if (_records[i].AppId == wAppId)
                    return _records[i];
            }
            throw new KeyNotFoundException();
        }

        #region ICollection<ActivationRecord> Members

        public virtual void Add(ActivationRecord item)
        {
            _records.Add(item);
        }

        public virtual void Clear()
        {
            _records.Clear();
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Contains(ActivationRecord item)
        {
            return _records.Contains(item);
        }

        public virtual void CopyTo(ActivationRecord[] array, int arrayIndex)
        {
            _records.CopyTo(array, arrayIndex);
        }
        /// <summary>
        /// Session and private Rijndael keys, used only by the instance MakeActivationCode; a null
        /// key sends null key and IV.
        /// </summary>
        public virtual RijndaelCryptKey KeySession
        {
            get
            {
                return _keySession;
            }
            set
            {
                _keySession = value;
            }
        }

        public virtual RijndaelCryptKey KeyPrivate
        {
            get
            {
                return _keyPrivate;
            }
            set
            {
                _keyPrivate = value;
            }
        }
        public virtual int Count
        {
            get 
            {
                return _records.Count;
            }
        }

        public virtual bool IsReadOnly
        {
            [return: MarshalAs(UnmanagedType.U1)]
            get 
            {
                return false;
            }
        }

        [return: MarshalAs(UnmanagedType.U1)]
        public virtual bool Remove(ActivationRecord item)
        {
            return _records.Remove(item);
        }

        #endregion

        #region IEnumerable<ActivationRecord> Members

        public virtual IEnumerator<ActivationRecord> GetEnumerator()
        {
            return _records.GetEnumerator();
        }

        #endregion

        #region IEnumerable Members

        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator()
        {
            return this.GetEnumerator();
        }

        #endregion
        #endregion


        #endregion

        /// <summary>
        /// Turns the steps into a native reference map by way of a throwaway partition. It is
        /// marked connected directly and given its own context, so each Add registers a native
        /// reference immediately.
        /// </summary>
        private static byte[] CreateMap(ActivationRecord[] records)
        {
            DataObject newObj = null;
            Partition newPart = new Partition();
            newPart._tc = new ThreadContext();
            newPart._isConnected = true;
            // Makes one data object per supported step, in record then step order: for two records
            // of 2 and 3 steps of supported types, five references are made. Nothing merges steps
            // that share a handle.
            for (int rec = 0; rec < records.Length; rec++)
            {
                for (int stp = 0; stp < records[rec].Count; stp++)
                {
                    ActivationRecordStep step = records[rec][stp];
                    newObj = null;
                    switch (step._doType)
                    {
                        case DataObjectType.DOExpirationDate:
                            newObj = new DataObjectExpirationDate(step.Handle, step.RamNumber, step.Offset);
                            break;
                        case DataObjectType.DONumberOfDays:
                            newObj = new DataObjectNumberOfDays(step.Handle, step.RamNumber, step.Offset);
                            break;
                        case DataObjectType.DORunCounter:
                            newObj = new DataObjectRunCounter(step.Handle, step.RamNumber, step.Offset);
                            break;
                        case DataObjectType.DOTimeAllowed:
                            newObj = new DataObjectTimeAllowed(step.Handle, step.RamNumber, step.Offset);
                            break;
                        case DataObjectType.DOPasswordHash:
                            newObj = new DataObjectPasswordHash(step.Handle, step.RamNumber, step.Offset);
                            break;
                        case DataObjectType.DOMemory:
                            newObj = new DataObjectMemory(step.Handle, step.RamNumber, step.Offset);
                            break;
                        case DataObjectType.DONetLicence:
                            newObj = new DataObjectNetLicence(step.Handle, step.RamNumber, step.Offset);
                            break;
                        case DataObjectType.DODWORD:
                            newObj = new DataObjectDWORD(step.Handle, step.RamNumber, step.Offset);
                            break;
                        // AppId and StaticMemory steps, and any type not listed, add nothing to
                        // the map, yet MakeActivationCodeCore still writes them into the step
                        // table.
                        case DataObjectType.AppId:
                            // Not supported
                            break;
                        case DataObjectType.StaticMemory:
                            // Not supported
                            break;
                        case DataObjectType.DOAppHash:
                            newObj = new DataObjectAppNameHash(step.Handle, step.RamNumber, step.Offset);
                            break;
                        case DataObjectType.DOAppCRC:
                            newObj = new DataObjectAppCRC(step.Handle, step.RamNumber, step.Offset);
                            break;
                    }
                    if (newObj != null)
                        newPart.Add(newObj);
                }
            }
            // Save must run while the references exist, because the Dispose that follows
            // disconnects and so clears them.
            byte[] map = newPart.Save();
            // The temporary partition drops its references, and its thread ends.
            newPart.Dispose();
            // The partition's own context is disposed separately, after Dispose has used it to
            // disconnect.
            newPart._tc.Dispose();
            return map;
        }

        /// <summary>
        /// Builds the activation code on tc, which it then ends: the reference map of all steps,
        /// each record with its app id (and an ActivationRecordEx's update mode and RAM sizes),
        /// each step with its handle, type, action, RAM, offset, parameter and payload, the
        /// transaction mark and the keys.
        /// </summary>
        private static byte[] MakeActivationCodeCore(ThreadContext tc, uint transactionMark, DecryptKeys keys, RijndaelCryptKey keySession, RijndaelCryptKey keyPrivate, ActivationRecord[] records)
        {
            // Replays the whole build on tc's thread and disposes tc in finally, whether the build
            // returns or throws.
            if (tc.InvokeRequired)
            {
                try
                {
                    // The replayed call receives the same tc and arguments and builds on tc's
                    // thread.
                    return (byte[])tc.Invoke(new MakeActivationCodeCoreDeleg(MakeActivationCodeCore), new object[] { tc, transactionMark, keys, keySession, keyPrivate, records });
                }
                finally
                {
                    tc.Dispose();
                }
            }
            // The map is made first; the record and step tables are built afterwards from the same
            // arrays.
            byte[] map = CreateMap(records);
            RFP_ACTIVATION_RECORD[] recs = new RFP_ACTIVATION_RECORD[records.Length];
            List<RFP_ACTIVATION_STEP> steps = new List<RFP_ACTIVATION_STEP>();
            List<byte> stepData = new List<byte>();
            for (int rec = 0; rec < records.Length; rec++)
            {
                // StepCount ties each record to the next run of entries in the flat step table:
                // with records of 2 and 3 steps, entries 0–1 belong to the first and entries 2–4
                // to the second.
                recs[rec].AppId = records[rec].AppId;
                recs[rec].StepCount = (uint)records[rec].Count;
                ActivationRecordEx ex = records[rec] as ActivationRecordEx;
                // Only ActivationRecordEx records are marked extended and carry an update mode and
                // RAM sizes; plain records leave these fields at their defaults.
                if (ex != null)
                {
                    recs[rec].Extended = 1;
                    recs[rec].UpdateMode = (uint)ex.UpdateMode;
                    recs[rec].NewRAM1Size = ex.NewRAM1Size;
                    recs[rec].NewRAM2Size = ex.NewRAM2Size;
                    recs[rec].NewRAM3Size = ex.NewRAM3Size;
                    recs[rec].CheckRAM1Size = ex.CheckRAM1Size ?? uint.MaxValue;
                    recs[rec].CheckRAM2Size = ex.CheckRAM2Size ?? uint.MaxValue;
                    recs[rec].CheckRAM3Size = ex.CheckRAM3Size ?? uint.MaxValue;
                }
                for (int stp = 0; stp < records[rec].Count; stp++)
                {
                    ActivationRecordStep step = records[rec][stp];
                    // Data is read first: it sets the step's parameter.
                    byte[] data = step.Data;
                    // Each step table entry mirrors the step's fields, including those of steps
                    // that CreateMap skipped.
                    RFP_ACTIVATION_STEP s = new RFP_ACTIVATION_STEP();
                    s.Handle = step._handle;
                    s.DOType = (uint)step._doType;
                    s.Action = (uint)step._actionType;
                    s.RAM = (uint)step._ram;
                    s.Offset = step._offset;
                    s.Parameter = step._dwParameter;
                    // DataOffset is the payload length gathered so far: payloads of 4, 6 and 4
                    // bytes get offsets 0, 4 and 10 in a 14-byte buffer.
                    s.DataOffset = (uint)stepData.Count;
                    s.DataLength = (uint)data.Length;
                    steps.Add(s);
                    stepData.AddRange(data);
                }
            }
            // A null key pair sends both RSA keys as null with length 0.
            byte[] pub = keys == null ? null : keys.RSAUserPublicKey;
            byte[] priv = keys == null ? null : keys.RSADistribPrivateKey;
            // All payloads go into one buffer, and each step finds its part by DataOffset and
            // DataLength.
            byte[] sdata = stepData.ToArray();
            RFP_ACTIVATION_STEP[] sarr = steps.ToArray();
            uint size = 0;
            // Exactly two native calls are made. The first, with code null, reports the needed
            // size; the second fills a buffer of that size and returns it, and a size of 0 still
            // returns, as an empty array.
            for (byte[] code = null; ; code = new byte[size])
            {
                CBIOSException.Verify(NativeMethods.RFP_MakeActivationCode(transactionMark, map, (uint)map.Length,
                    recs, (uint)recs.Length, sarr, (uint)sarr.Length, sdata, (uint)sdata.Length,
                    pub, pub == null ? 0u : (uint)pub.Length, priv, priv == null ? 0u : (uint)priv.Length,
                    keySession == null ? null : keySession.EncryptionKey, keySession == null ? null : keySession.InitializationVector,
                    keyPrivate == null ? null : keyPrivate.EncryptionKey, keyPrivate == null ? null : keyPrivate.InitializationVector,
                    code, ref size));
                if (code != null)
                    return code;
            }
        }
    }
}
