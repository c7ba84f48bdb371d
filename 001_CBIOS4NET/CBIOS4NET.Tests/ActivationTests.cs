/*
 * Builds activation codes from known records and steps, then parses the bytes back with a small
 * reader to check that every record and step arrives in order with its fields and data encoded as
 * expected. Records supplies two records holding four steps: an expiry date, a run counter, a
 * memory block and a DWORD. Read walks the byte layout and asserts that nothing is left over. The
 * other tests check key handling, lookup by application id, which step kinds add map entries,
 * which actions each step accepts, and that an empty memory step is refused.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;
using CBIOS4NET;
using CBIOS4NET.RFP;
using Xunit;

namespace CBIOS4NET.Tests
{
    public class ActivationTests
    {
        /// <summary>
        /// One parsed step: six words in the order they appear in the code, followed by its
        /// length-prefixed data.
        /// </summary>
        private class Step
        {
            public uint Handle, Type, Action, Ram, Offset, Parameter;
            public byte[] Data;
        }

        /// <summary>
        /// Parsed header and records. AppIds and Modes hold one entry per record, while Steps
        /// flattens the steps of all records in order.
        /// </summary>
        private class Code
        {
            public uint Mark, Keys, MapCount;
            public List<uint> AppIds = new List<uint>();
            public List<uint> Modes = new List<uint>();
            public List<Step> Steps = new List<Step>();
        }

        // Reads the activation code of the key-library stand-in (format at RFP_MakeActivationCode in stubs/cbios/cbios.c).
        private static Code Read(byte[] bytes)
        {
            BinaryReader r = new BinaryReader(new MemoryStream(bytes));
            Assert.Equal("ACT1", Encoding.ASCII.GetString(r.ReadBytes(4)));
            Code code = new Code { Mark = r.ReadUInt32(), Keys = r.ReadUInt32() };
            // The map block is length-prefixed, so it is read whole into its own reader. Only its
            // marker and entry count are checked, and the outer reader moves past the block
            // whatever else it holds.
            BinaryReader map = new BinaryReader(new MemoryStream(r.ReadBytes(r.ReadInt32())));
            Assert.Equal("MAP1", Encoding.ASCII.GetString(map.ReadBytes(4)));
            code.MapCount = map.ReadUInt32();
            for (uint records = r.ReadUInt32(); records > 0; records--)
            {
                code.AppIds.Add(r.ReadUInt32());
                // The word between the application id and the mode is not checked and is read only
                // to stay aligned.
                r.ReadUInt32();
                code.Modes.Add(r.ReadUInt32());
                // The 24-byte block after the mode is skipped for the same reason.
                r.ReadBytes(24);
                for (uint steps = r.ReadUInt32(); steps > 0; steps--)
                {
                    code.Steps.Add(new Step { Handle = r.ReadUInt32(), Type = r.ReadUInt32(), Action = r.ReadUInt32(), Ram = r.ReadUInt32(),
                        Offset = r.ReadUInt32(), Parameter = r.ReadUInt32(), Data = r.ReadBytes(r.ReadInt32()) });
                }
            }
            // Ending exactly at the buffer's end proves that the counts in the code match the
            // bytes written and that no data trails them.
            Assert.Equal(bytes.Length, r.BaseStream.Position);
            return code;
        }

        /// <summary>
        /// Two records: id 10 is built from an array of steps, and id 20 is built step by step with
        /// the overwrite mode. Handles 1 to 4 give each step a distinct value, so its position in
        /// the output can be checked.
        /// </summary>
        private static ActivationRecord[] Records()
        {
            StepExpirationDate expiry = new StepExpirationDate { Action = ActionType.DO_SET, Handle = 1, RamNumber = RAM.RAM1 };
            expiry.ExpirationDate = new DateTime(2024, 9, 5);
            StepRunCounter runs = new StepRunCounter { Action = ActionType.DO_INC, Value = 5, Handle = 2, RamNumber = RAM.RAM1, Offset = 16 };
            StepMemory memory = new StepMemory { Handle = 3, RamNumber = RAM.RAM2 };
            // The 8 given here appears in the step's Parameter field, not in Offset, as the first
            // test checks.
            memory.SetMemory(new byte[] { 0xAA, 0xBB, 0xCC }, 8);
            StepDWORD value = new StepDWORD { Value = 0x01020304, Handle = 4, RamNumber = RAM.RAM3, Offset = 4 };
            ActivationRecordEx second = new ActivationRecordEx { AppId = 20, UpdateMode = ActivationRecordUpdateMode.Overwrite };
            second.Add(memory);
            second.Add(value);
            return new ActivationRecord[] { new ActivationRecord(10, new ActivationRecordStep[] { expiry, runs }), second };
        }

        [Fact]
        public void ActivationCodeHoldsEveryRecordAndStepInOrder()
        {
            // Counts threads before and after, which shows the static call leaves none running.
            int threads = BoxTests.Threads();
            Code code = Read(ActivationSequenceBuilder.MakeActivationCode(77, null, Records()));
            Assert.Equal(threads, BoxTests.Threads());

            Assert.Equal(77u, code.Mark);
            Assert.Equal(0u, code.Keys);
            // There is one map entry per step here, since each of the four step kinds has a data
            // object.
            Assert.Equal(4u, code.MapCount);
            Assert.Equal(new uint[] { 10, 20 }, code.AppIds);
            // The first record never sets a mode, so it is encoded as 0.
            Assert.Equal(new uint[] { 0, (uint)ActivationRecordUpdateMode.Overwrite }, code.Modes);
            Assert.Equal(new uint[] { 1, 2, 3, 4 }, code.Steps.ConvertAll(s => s.Handle));
            Assert.Equal(new uint[] { (uint)DataObjectType.DOExpirationDate, (uint)DataObjectType.DORunCounter, (uint)DataObjectType.DOMemory, (uint)DataObjectType.DODWORD },
                code.Steps.ConvertAll(s => s.Type));
            // The expiry date is written as ASCII text: a two-digit day, a short English month
            // name and a four-digit year.
            Assert.Equal("05 Sep 2024", Encoding.ASCII.GetString(code.Steps[0].Data));
            // Numbers are written as four little-endian bytes: the run counter's 5 gives 5,0,0,0,
            // and 0x01020304 gives 4,3,2,1 below.
            Assert.Equal(new byte[] { 5, 0, 0, 0 }, code.Steps[1].Data);
            Assert.Equal((uint)ActionType.DO_INC, code.Steps[1].Action);
            Assert.Equal(16u, code.Steps[1].Offset);
            Assert.Equal(new byte[] { 0xAA, 0xBB, 0xCC }, code.Steps[2].Data);
            Assert.Equal(8u, code.Steps[2].Parameter);
            Assert.Equal((uint)RAM.RAM2, code.Steps[2].Ram);
            Assert.Equal((uint)ActionType.DO_SET, code.Steps[3].Action);
            Assert.Equal(new byte[] { 4, 3, 2, 1 }, code.Steps[3].Data);
        }

        [Fact]
        public void BuilderUsesItsKeysAndFindsRecordsByAppId()
        {
            // With a session key, a private key and decrypt keys all given, the Keys word is 7.
            // The first test, which gives none of them, gets 0.
            ActivationSequenceBuilder builder = new ActivationSequenceBuilder(Records());
            builder.KeySession = new RijndaelCryptKey(new byte[16], new byte[16]);
            builder.KeyPrivate = new RijndaelCryptKey(new byte[16], new byte[16]);
            Code code = Read(builder.MakeActivationCode(78, new DecryptKeys(new byte[8], new byte[8])));
            Assert.Equal(78u, code.Mark);
            Assert.Equal(7u, code.Keys);
            Assert.Equal(4, code.Steps.Count);

            // GetByAppId returns the matching record and throws KeyNotFoundException for an id
            // that no record has.
            Assert.Equal(20, builder.GetByAppId(20).AppId);
            Assert.Throws<KeyNotFoundException>(() => builder.GetByAppId(30));
        }

        [Fact]
        public void StepKindWithoutADataObjectAddsNothingToTheMap()
        {
            StepDWORD value = new StepDWORD { Handle = 1 };
            StepDWORD appId = new StepDWORD { Handle = 2 };
            // Retyping the second step to AppId drops its map entry: two steps are written, but
            // the map counts only one.
            appId._doType = DataObjectType.AppId;
            Code code = Read(ActivationSequenceBuilder.MakeActivationCode(1, null, new ActivationRecord(5, new ActivationRecordStep[] { value, appId })));
            Assert.Equal(1u, code.MapCount);
            Assert.Equal(2, code.Steps.Count);
        }

        [Fact]
        public void StepsAcceptOnlyTheActionsTheyAllow()
        {
            // An expiry step takes an absolute date only under DO_SET and a day count only under
            // DO_INC. The other pairing throws ArgumentException.
            StepExpirationDate expiry = new StepExpirationDate { Action = ActionType.DO_INC };
            Assert.Throws<ArgumentException>(() => expiry.ExpirationDate = DateTime.Today);
            expiry.DaysCount = 3;
            expiry.Action = ActionType.DO_SET;
            Assert.Throws<ArgumentException>(() => expiry.DaysCount = 3);

            // Each step kind rejects actions outside its set when Action is assigned. The bare
            // assignments show an allowed action for the CRC and network-licence steps.
            Assert.Throws<ArgumentException>(() => new StepRunCounter().Action = ActionType.DO_VERIFY);
            Assert.Throws<ArgumentException>(() => new StepPasswordHash().Action = ActionType.DO_INC);
            Assert.Throws<ArgumentException>(() => new StepAppNameHash().Action = ActionType.DO_CLEAR);
            Assert.Throws<ArgumentException>(() => new StepAppCRC().Action = ActionType.DO_UNLIMITED);
            new StepAppCRC().Action = ActionType.DO_VERIFY;
            Assert.Throws<ArgumentException>(() => new StepNetLicence().Action = ActionType.DO_VERIFY);
            new StepNetLicence().Action = ActionType.DO_UNLIMITED;
        }

        [Fact]
        public void MemoryStepWithoutDataFailsWhenTheCodeIsMade()
        {
            StepMemory memory = new StepMemory();
            // SetMemory accepts an empty buffer; the refusal comes only when MakeActivationCode
            // encodes the step.
            memory.SetMemory(new byte[0]);
            Assert.Throws<ArgumentException>(() => ActivationSequenceBuilder.MakeActivationCode(1, null, new ActivationRecord(5, new ActivationRecordStep[] { memory })));
        }
    }
}
