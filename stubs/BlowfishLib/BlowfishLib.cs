// Stand-in for BlowfishLib, the Blowfish library that CryptoLib's StringCrypto uses (not to be had
// here). It holds only what StringCrypto calls; the cipher is BouncyCastle's Blowfish engine with
// PKCS#7 padding, in ECB mode over 8-byte blocks.
using System;
using System.IO;
using Org.BouncyCastle.Crypto;
using Org.BouncyCastle.Crypto.Engines;
using Org.BouncyCastle.Crypto.Paddings;
using Org.BouncyCastle.Crypto.Parameters;

namespace BlowfishLib
{
    public enum CompactCryptoMethod { WriteOnly }

    // A block transform that runs in one direction (encrypt or decrypt).
    public interface ICompactCryptoTransform
    {
        byte[] TransformBlock(byte[] buffer, int offset, int count);
        byte[] TransformFinalBlock();
    }

    public class Blowfish
    {
        private readonly byte[] key;

        // Each Int32 of the key gives four bytes, most significant first.
        public Blowfish(int[] key)
        {
            this.key = new byte[key.Length * 4];
            for (int i = 0; i < this.key.Length; i++)
                this.key[i] = (byte)(key[i / 4] >> (24 - 8 * (i % 4)));
        }

        public ICompactCryptoTransform CreateEncryptor() { return new Transform(true, key); }

        public ICompactCryptoTransform CreateDecryptor() { return new Transform(false, key); }

        private class Transform : ICompactCryptoTransform
        {
            private readonly PaddedBufferedBlockCipher cipher =
                new PaddedBufferedBlockCipher(new BlowfishEngine(), new Pkcs7Padding());

            public Transform(bool encrypting, byte[] key)
            {
                cipher.Init(encrypting, new KeyParameter(key));
            }

            public byte[] TransformBlock(byte[] buffer, int offset, int count)
            {
                return cipher.ProcessBytes(buffer, offset, count) ?? new byte[0];
            }

            // Pads the last block when encrypting; checks and strips the padding when decrypting.
            public byte[] TransformFinalBlock() { return cipher.DoFinal(); }
        }
    }

    // A write-only stream that passes what is written through the transform into the inner stream.
    public class CompactCryptoStream
    {
        private readonly Stream stream;
        private readonly ICompactCryptoTransform transform;

        public CompactCryptoStream(Stream stream, ICompactCryptoTransform transform, CompactCryptoMethod method)
        {
            this.stream = stream;
            this.transform = transform;
        }

        public void Write(byte[] buffer, int offset, int count)
        {
            byte[] output = transform.TransformBlock(buffer, offset, count);
            stream.Write(output, 0, output.Length);
        }

        // Writes the final block and leaves the inner stream open, to be read.
        public void FlushFinalBlock()
        {
            byte[] output = transform.TransformFinalBlock();
            stream.Write(output, 0, output.Length);
        }

        public void Close() { stream.Close(); }
    }
}
