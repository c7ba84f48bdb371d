/*
 * Checks the managed helper types: how CBU2RSAKey builds its exponent and copies its inputs, the
 * 16-byte rule of RijndaelCryptKey, the random-pool size formula, and that ThreadContext returns a
 * worker's result or rethrows its exception on the calling thread.
 */
using System;
using System.Security.Cryptography;
using CBIOS4NET;
using Xunit;

namespace CBIOS4NET.Tests
{
    public class ManagedTests
    {
        [Fact]
        public void RSAKeyIsPublicFromAModulusAndPrivateWithD()
        {
            byte[] modulus = new byte[128];
            modulus[0] = 0xC5;
            // With no D the key is public: the exponent is padded to the 128-byte modulus length
            // and ends in 1,0,1.
            CBU2RSAKey publicKey = new CBU2RSAKey(new RSAParameters { Modulus = modulus });
            Assert.Equal(128, publicKey.Exponent.Length);
            Assert.Equal(new byte[] { 1, 0, 1 }, new[] { publicKey.Exponent[125], publicKey.Exponent[126], publicKey.Exponent[127] });
            // Changing the caller's array afterwards leaves the key's modulus at 0xC5, so the key
            // holds its own copy.
            modulus[0] = 0;
            Assert.Equal(0xC5, publicKey.Modulus[0]);

            byte[] d = { 9, 8, 7 };
            CBU2RSAKey privateKey = new CBU2RSAKey(new RSAParameters { Modulus = modulus, D = d });
            // With D given, the exponent is D itself, yet GetPublicKey still returns exponent
            // 1,0,1 and no D.
            Assert.Equal(d, privateKey.Exponent);
            RSAParameters extracted = privateKey.GetPublicKey();
            Assert.Equal(new byte[] { 1, 0, 1 }, extracted.Exponent);
            Assert.Null(extracted.D);
        }

        [Fact]
        public void RijndaelKeyTakesOnly16ByteValues()
        {
            RijndaelCryptKey key = new RijndaelCryptKey(new byte[16], new byte[16]);
            byte[] value = new byte[16];
            key.EncryptionKey = value;
            // A valid value is kept as the same array, not a copy.
            Assert.Same(value, key.EncryptionKey);
            Assert.Equal(CBIOSErrorCode.CBIOSERR_WRONG_PARAM, Assert.Throws<CBIOSException>(() => key.EncryptionKey = new byte[15]).ErrorCode);
            Assert.Equal(CBIOSErrorCode.CBIOSERR_WRONG_PARAM, Assert.Throws<CBIOSException>(() => key.InitializationVector = new byte[17]).ErrorCode);
        }

        [Fact]
        public void RandomPoolSizeRoundsBitsUpToWordsPlusOne()
        {
            // 1024 bits make 32 words; adding one gives 33, and 33 times 4 bytes is 132. 33 bits
            // round up to 2 words; adding one gives 3, and 3 times 4 is 12.
            Assert.Equal(132u, Cryptobox.GetRandomPoolSize(1024));
            Assert.Equal(12u, Cryptobox.GetRandomPoolSize(33));
        }

        private delegate int WorkDeleg(int value);

        [Fact]
        public void ThreadContextRethrowsTheWorkersErrorOnTheCaller()
        {
            using (ThreadContext tc = new ThreadContext())
            {
                Assert.Equal(42, tc.Invoke(new WorkDeleg(v => v * 2), new object[] { 21 }));
                // The worker's exception comes back with its own type rather than wrapped.
                Assert.Throws<InvalidOperationException>(() => tc.Invoke(new WorkDeleg(v => { throw new InvalidOperationException(); }), new object[] { 1 }));
                // An argument of the wrong type fails inside DynamicInvoke itself.
                Assert.Throws<ArgumentException>(() => tc.Invoke(new WorkDeleg(v => v), new object[] { "text" }));
            }
        }
    }
}
