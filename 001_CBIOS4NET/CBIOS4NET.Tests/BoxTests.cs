/*
 * Checks the manager and box wrappers when no box is attached and no server is listening. Every
 * open is refused with a known error code, and thread counts taken before and after show that
 * managers do not leave their threads running.
 */
using System;
using System.IO;
using CBIOS4NET;
using Xunit;

// Opened boxes and managers each run a thread; tests count the process's threads, so they run one at a time.
[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace CBIOS4NET.Tests
{
    public class BoxTests
    {
        /// <summary>
        /// Counts the process's threads as the entries of /proc/self/task, one per thread, so this
        /// works only on Linux.
        /// </summary>
        internal static int Threads()
        {
            return Directory.GetDirectories("/proc/self/task").Length;
        }

        /// <summary>
        /// Runs the action, expects a CBIOSException and returns its error code for comparison.
        /// </summary>
        internal static CBIOSErrorCode Code(Action action)
        {
            return Assert.Throws<CBIOSException>(action).ErrorCode;
        }

        [Fact]
        public void LocalManagerFindsNoBoxAndEveryOpenIsRefusedWithoutLeavingAThread()
        {
            int threads = Threads();
            using (LocalCBManager manager = new LocalCBManager())
            {
                Assert.Empty(manager.ScanBoxes());
                Assert.Equal(CBIOSErrorCode.CBIOSERR_BOX_NOT_FOUND, Code(() => manager.OpenByIndex(1)));
                Assert.Equal(CBIOSErrorCode.CBIOSERR_BOX_NOT_FOUND, Code(() => manager.OpenByName(1234, 7)));
                Assert.Equal(CBIOSErrorCode.CBIOSERR_BOX_NOT_FOUND, Code(() => manager.OpenByAppId(7)));
                Assert.Equal(CBIOSErrorCode.CBIOSERR_BOX_NOT_FOUND, Code(() => manager.OpenByLabel("x")));
            }
            Assert.Equal(threads, Threads());
        }

        [Fact]
        public void LabelLongerThanABoxHoldsIsRefusedByTheWrapper()
        {
            using (LocalCBManager manager = new LocalCBManager())
            {
                // The label is checked before any search, so 17 characters give the wrapper's own
                // length error instead of box-not-found.
                Assert.Equal(CBIOSErrorCode.CBIOS4NETERR_TO_LONG_LABEL, Code(() => manager.OpenByLabel(new string('x', 17))));
            }
        }

        [Fact]
        public void NetworkManagerIsRefusedByTheServerAndEndsItsThreadOnDispose()
        {
            int threads = Threads();
            NetworkCBManager manager = new NetworkCBManager();
            // Port 8765 on localhost is expected to have no listener, so the connect is refused
            // and IsConnected stays false.
            Assert.Equal(CBIOSErrorCode.CBIOSERR_CONN_REFUSED, Code(() => manager.Connect("localhost", 8765)));
            Assert.False(manager.IsConnected);
            Assert.Empty(manager.ScanNetwork(100));
            manager.ScanPort = 8766;
            // Without a connection an open connects first, and is refused there.
            Assert.Equal(CBIOSErrorCode.CBIOSERR_CONN_REFUSED, Code(() => manager.OpenByIndex(1)));
            manager.Dispose();
            Assert.Equal(threads, Threads());
        }

        [Fact]
        public void InformationOfABoxThatIsNotOpenIsRefused()
        {
            // A Cryptobox that was never opened refuses even a read of its name.
            Assert.Equal(CBIOSErrorCode.CBIOSERR_BOX_NOT_FOUND, Code(() => { int name = new Cryptobox().BoxName; }));
        }
    }
}
