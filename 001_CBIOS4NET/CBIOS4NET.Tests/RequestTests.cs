/*
 * Builds request bytes by hand, loads them into Request and checks which fields its mask exposes,
 * that a reload replaces them and that disposing twice is allowed. Also checks that malformed
 * bytes are refused, and that RequestBuilder cannot make a request without an opened box but
 * checks password length first.
 */
using System;
using System.IO;
using System.Text;
using CBIOS4NET;
using CBIOS4NET.RFP;
using Xunit;

namespace CBIOS4NET.Tests
{
    public class RequestTests
    {
        // A request in the key-library stand-in's format (RFP_MakeRequest in stubs/cbios/cbios.c):
        // box name, developer id, mask, the masked values, parameters.
        private static byte[] RequestBytes(uint mask, params uint[] values)
        {
            MemoryStream stream = new MemoryStream();
            BinaryWriter w = new BinaryWriter(stream);
            w.Write(Encoding.ASCII.GetBytes("REQ1"));
            w.Write(1234u);
            w.Write(99u);
            w.Write(mask);
            foreach (uint v in values)
                w.Write(v);
            // One parameter follows: a Guid, a zero word, then two data bytes with their length.
            w.Write(1u);
            w.Write(Guid.NewGuid().ToByteArray());
            w.Write(0u);
            w.Write(2u);
            w.Write(new byte[] { 9, 9 });
            return stream.ToArray();
        }

        [Fact]
        public void LoadedRequestShowsTheFieldsItsMaskNamesAndIsFreedOnce()
        {
            // Mask 0x3 takes the values in order, so 7 becomes TransactionMark and 55 becomes
            // UserId. Fields outside the mask read as null.
            Request request = new Request(RequestBytes(0x3, 7, 55));
            Assert.Equal(7u, request.TransactionMark);
            Assert.Equal(55u, request.UserId);
            Assert.Null(request.ProjectId);
            Assert.Null(request.UserParameter);
            Assert.Equal(RequestEncryptionMask.REQUEST_TRANS_MARK | RequestEncryptionMask.REQUEST_USER_ID, request.NotEncryptedMask);

            // Loading new bytes replaces the earlier fields. Under mask 0xC the values 3 and 4
            // become ProjectId and UserParameter, and TransactionMark goes back to null.
            request.Load(RequestBytes(0xC, 3, 4), new DecryptKeys(new byte[8], new byte[8]));
            Assert.Null(request.TransactionMark);
            Assert.Equal(3u, request.ProjectId);
            Assert.Equal(4u, request.UserParameter);

            // A second Dispose is tolerated, and the fields read as null afterwards.
            request.Dispose();
            request.Dispose();
            Assert.Null(request.ProjectId);
        }

        [Fact]
        public void BadRequestBytesAreRefused()
        {
            Assert.Equal(CBIOSErrorCode.RFPERR_BAD_DATA, Assert.Throws<CBIOSException>(() => new Request(new byte[] { 1, 2, 3, 4, 5 })).ErrorCode);
        }

        [Fact]
        public void RequestNeedsTheBoxWhichIsNotAttached()
        {
            int threads = BoxTests.Threads();
            RequestBuilder builder = new RequestBuilder { UserId = 5, NotEncryptedMask = RequestEncryptionMask.REQUEST_ALL };
            RequestParameter parameter = new RequestParameter(Guid.NewGuid(), new byte[] { 1, 2 }, false);
            builder.Add(parameter);
            Assert.Contains(parameter, builder);

            Assert.Equal(CBIOSErrorCode.CBIOSERR_BOX_NOT_FOUND, Assert.Throws<CBIOSException>(() => builder.MakeRequest(new Cryptobox(), "user")).ErrorCode);
            Assert.Equal(CBIOSErrorCode.CBIOSERR_BOX_NOT_FOUND, Assert.Throws<CBIOSException>(() => RequestBuilder.MakeRequest(new Cryptobox(), builder, null, parameter)).ErrorCode);
            // The box is also unopened here, yet the 17-character password is refused first, so
            // its length is checked before the box is used.
            Assert.Equal(CBIOSErrorCode.CBIOS4NETERR_TO_LONG_PASSWORD,
                Assert.Throws<CBIOSException>(() => builder.MakeRequest(new Cryptobox(), new string('p', 17))).ErrorCode);
            Assert.Equal(threads, BoxTests.Threads());
        }
    }
}
