/*
 * Tests the data protection wrapper against the current process. Each test gets a fresh temporary
 * directory with two one-character files, and the shared key is 32 zero bytes. Filters are added
 * to a DPProcess, which starts them and keeps the active ones in its list; stopping a filter
 * removes it, and disposing the process stops the rest. The tests also check the 32-byte key rule
 * and the error codes for starting a filter twice, naming a missing file, using an inactive filter
 * and filtering a file twice.
 */
using System;
using System.Diagnostics;
using System.IO;
using DataProtection;
using Xunit;

namespace CBIOS4NET.Tests
{
    public class DataProtectionTests : IDisposable
    {
        private readonly string _dir;
        private readonly string _fileA;
        private readonly string _fileB;
        private readonly DPEncryptionKey _key = new DPEncryptionKey(new byte[32]);

        public DataProtectionTests()
        {
            // A new Guid in the name keeps each test's files apart. Dispose deletes the directory
            // and everything in it.
            _dir = Path.Combine(Path.GetTempPath(), "dptests-" + Guid.NewGuid().ToString("N"));
            Directory.CreateDirectory(_dir);
            _fileA = Path.Combine(_dir, "a.dat");
            _fileB = Path.Combine(_dir, "b.dat");
            File.WriteAllText(_fileA, "a");
            File.WriteAllText(_fileB, "b");
        }

        public void Dispose()
        {
            Directory.Delete(_dir, true);
        }

        private static DPErrorCode Code(Action action)
        {
            return Assert.Throws<DPException>(action).ErrorCode;
        }

        [Fact]
        public void KeyMustBe32Bytes()
        {
            // The expected code comes from a different enum type, so both sides are compared as
            // int. The constructor and the setter enforce the same 32-byte length.
            Assert.Equal((int)DSCode.DP_NO_VALUE, (int)Code(() => new DPEncryptionKey(new byte[31])));
            Assert.Equal((int)DSCode.DP_NO_VALUE, (int)Code(() => _key.KeyValue = new byte[33]));
            Assert.Equal(32, _key.KeyValue.Length);
        }

        [Fact]
        public void FiltersStartForAProcessAndAnActiveOneCannotStartAgain()
        {
            using (DPProcess process = new DPProcess(Process.GetCurrentProcess()))
            {
                DPFilter plain = new DPFilter(_fileA, _key);
                // The third argument gives a signature file path. Filters with and without one are
                // started the same way.
                DPFilter signed = new DPFilter(_fileB, _key, Path.Combine(_dir, "b.sig"));
                process.AddFilter(plain, 1000);
                process.AddFilter(signed, 1000);
                Assert.True(plain.IsActive);
                Assert.True(signed.IsActive);
                Assert.Equal(2, process._filters.Count);

                // A failed add leaves the process's list at two, whether the filter is already
                // active or its file does not exist.
                Assert.Equal(DPErrorCode.FILTER_ALREADY_STARTED, Code(() => process.AddFilter(plain, 1000)));
                Assert.Equal(DPErrorCode.DR_FILE_NOT_FOUND, Code(() => process.AddFilter(new DPFilter(Path.Combine(_dir, "none"), _key), 1000)));
                Assert.Equal(2, process._filters.Count);
            }
        }

        [Fact]
        public void OneFilterSuspendsResumesAndStops()
        {
            using (DPProcess process = new DPProcess(Process.GetCurrentProcess()))
            {
                DPFilter filter = new DPFilter(_fileA, _key, Path.Combine(_dir, "a.sig"));
                process.AddFilter(filter, 1000);
                filter.Suspend(1000);
                filter.Resume();
                // Stop takes the filter out of the process's list. After that, Suspend, Resume and
                // Stop all throw UNACTIVE_FILTER_USE.
                filter.Stop(1000);
                Assert.False(filter.IsActive);
                Assert.Empty(process._filters);

                Assert.Equal(DPErrorCode.UNACTIVE_FILTER_USE, Code(() => filter.Suspend(1000)));
                Assert.Equal(DPErrorCode.UNACTIVE_FILTER_USE, Code(() => filter.Resume()));
                Assert.Equal(DPErrorCode.UNACTIVE_FILTER_USE, Code(() => filter.Stop(1000)));
            }
        }

        [Fact]
        public void CloneOfAnActiveFilterIsInactiveWithTheSameSettings()
        {
            using (DPProcess process = new DPProcess(Process.GetCurrentProcess()))
            {
                DPFilter signed = new DPFilter(_fileA, _key, Path.Combine(_dir, "a.sig"));
                process.AddFilter(signed, 1000);
                // The clone copies the file, key and signature path but starts inactive, so it can
                // only be added once the original is stopped.
                DPFilter clone = signed.Clone();
                Assert.False(clone.IsActive);
                // The clone names the same file, which the driver already filters.
                Assert.Equal(DPErrorCode.DR_FILTER_ALREADY_EXISTS, Code(() => process.AddFilter(clone, 1000)));
                signed.Stop(1000);
                process.AddFilter(clone, 1000);
                Assert.True(clone.IsActive);
            }
        }

        [Fact]
        public void ProcessSuspendsResumesAndStopsAllItsFiltersAndStopsThemOnDispose()
        {
            DPFilter a = new DPFilter(_fileA, _key);
            DPFilter b = new DPFilter(_fileB, _key);
            using (DPProcess process = new DPProcess(Process.GetCurrentProcess()))
            {
                process.AddFilter(a, 1000);
                process.AddFilter(b, 1000);
                process.SuspendFiltering();
                process.ResumeFiltering();
                // StopFiltering leaves the process usable: the same filters can be added again
                // afterwards.
                process.StopFiltering();
                Assert.False(a.IsActive);
                Assert.False(b.IsActive);
                Assert.Empty(process._filters);

                process.AddFilter(a, 1000);
                process.AddFilter(b, 1000);
            }
            // Leaving the using block disposed the process, which stopped both filters it still
            // held.
            Assert.False(a.IsActive);
            Assert.False(b.IsActive);
        }
    }
}
