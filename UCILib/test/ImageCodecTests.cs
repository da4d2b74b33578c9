/*
 * Round-trip tests for ImageCodec and CRC: bitmaps are drawn pixel by pixel, encoded into a
 * MemoryStream, decoded from that same stream and compared colour by colour. The encoded length is
 * captured before decoding so the byte size can be checked along with the pixels. Other tests
 * check the RGB565 words, letterboxing onto magenta, palette handling, the colour mean after
 * ConvertToIndexed, and that CRC.CalculateCRC repeats for equal bytes.
 */
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using Xunit;

namespace UCILib.Tests
{
    public class ImageCodecTests
    {
        /// <summary>
        /// The order matters: the int passed to the theory below picks a codec from this array by
        /// index.
        /// </summary>
        static readonly ImageCodec[] Codecs = { ImageCodec.ic16bRLE16, ImageCodec.ic24bRLE16, ImageCodec.ic8bRLE8 };
        static readonly Color[] Colors = { Color.FromArgb(255, 0, 0), Color.FromArgb(0, 255, 0), Color.FromArgb(0, 0, 255), Color.FromArgb(255, 255, 255), Color.FromArgb(0, 0, 0) };

        // Pixel (x, y) of the 6x4 sample: 12 runs of two pixels, one run per colour change.
        static Color Sample(int x, int y) => Colors[(x / 2 + y) % Colors.Length];

        /// <summary>
        /// Reads the stream length right after Encode, before Decode runs, so the size checked is
        /// that of the encoded data alone.
        /// </summary>
        static Bitmap Encoded(ImageCodec codec, Bitmap img, short w, short h, out long length)
        {
            var stream = new MemoryStream();
            codec.Encode(stream, img, w, h);
            length = stream.Length;
            return codec.Decode(stream, w, h);
        }

        [Theory]
        [InlineData(0, 11 * 4 + 2)]
        [InlineData(1, 11 * 5 + 3)]
        [InlineData(2, 512 + 11 * 2 + 1)]
        public void EachCodecStoresRunsOfPixelsAtItsOwnSize(int codec, long bytes)
        {
            var img = new Bitmap(6, 4, PixelFormat.Format24bppRgb);
            for (int y = 0; y < 4; y++)
                for (int x = 0; x < 6; x++)
                    img.SetPixel(x, y, Sample(x, y));

            var decoded = Encoded(Codecs[codec], img, 6, 4, out long length);

            Assert.Equal(bytes, length);
            Assert.Equal(new Size(6, 4), decoded.Size);
            for (int y = 0; y < 4; y++)
                for (int x = 0; x < 6; x++)
                    Assert.Equal(Sample(x, y).ToArgb(), decoded.GetPixel(x, y).ToArgb());
        }

        [Fact]
        public void SixteenBitWordsAreRGB565()
        {
            var img = new Bitmap(2, 1, PixelFormat.Format24bppRgb);
            img.SetPixel(0, 0, Color.FromArgb(255, 0, 0));
            img.SetPixel(1, 0, Color.FromArgb(200, 100, 50));
            var stream = new MemoryStream();
            ImageCodec.ic16bRLE16.Encode(stream, img, 2, 1);
            var words = new BinaryReader(new MemoryStream(stream.ToArray()));
            Assert.Equal(new ushort[] { 0xF800, 1, 24 << 11 | 24 << 5 | 6 }, new[] { words.ReadUInt16(), words.ReadUInt16(), words.ReadUInt16() });
            Assert.Equal(Color.FromArgb(197, 97, 49).ToArgb(), ImageCodec.ic16bRLE16.Decode(stream, 2, 1).GetPixel(1, 0).ToArgb());
        }

        [Fact]
        public void AnotherShapeIsScaledAndLetterboxedOntoMagenta()
        {
            var img = new Bitmap(16, 8, PixelFormat.Format24bppRgb);
            Graphics.FromImage(img).Clear(Color.FromArgb(255, 0, 0));

            var decoded = Encoded(ImageCodec.ic16bRLE16, img, 8, 8, out _);

            Assert.Equal(Color.Magenta.ToArgb(), decoded.GetPixel(4, 0).ToArgb());
            Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), decoded.GetPixel(4, 3).ToArgb());
            Assert.Equal(Color.FromArgb(255, 0, 0).ToArgb(), decoded.GetPixel(4, 4).ToArgb());
            Assert.Equal(Color.Magenta.ToArgb(), decoded.GetPixel(4, 7).ToArgb());
        }

        [Fact]
        public void AnIndexedImageWithAShortPaletteIsStoredWithItsColours()
        {
            var img = new Bitmap(2, 1, PixelFormat.Format8bppIndexed);
            img.Palette = new Bitmap(1, 1, PixelFormat.Format1bppIndexed).Palette;
            var bmd = img.LockBits(new Rectangle(0, 0, 2, 1), ImageLockMode.WriteOnly, img.PixelFormat);
            System.Runtime.InteropServices.Marshal.WriteByte(bmd.Scan0, 1, 1);
            img.UnlockBits(bmd);

            var decoded = Encoded(ImageCodec.ic8bRLE8, img, 2, 1, out _);

            Assert.Equal(Color.Black.ToArgb(), decoded.GetPixel(0, 0).ToArgb());
            Assert.Equal(Color.White.ToArgb(), decoded.GetPixel(1, 0).ToArgb());
        }

        [Fact]
        public void ConvertToIndexedKeepsTheMeanColourOfAUniformImage()
        {
            var img = new Bitmap(32, 32, PixelFormat.Format24bppRgb);
            Graphics.FromImage(img).Clear(Color.FromArgb(10, 200, 140));

            var indexed = ImageCodec.ConvertToIndexed(img);

            Assert.Equal(PixelFormat.Format8bppIndexed, indexed.PixelFormat);
            int r = 0, g = 0, b = 0;
            for (int y = 0; y < 32; y++)
                for (int x = 0; x < 32; x++)
                {
                    var c = indexed.GetPixel(x, y);
                    r += c.R; g += c.G; b += c.B;
                }
            Assert.InRange(r / 1024, 7, 13);
            Assert.InRange(g / 1024, 197, 203);
            Assert.InRange(b / 1024, 137, 143);
        }
    }

    public class CRCTests
    {
        [Fact]
        public void ChangesWithOneByteAndRepeatsForTheSameBytes()
        {
            byte[] bytes = { 1, 2, 3, 4, 5, 6, 7, 8 };
            uint crc = CRC.CalculateCRC(new MemoryStream(bytes));
            Assert.Equal(crc, CRC.CalculateCRC(new MemoryStream((byte[])bytes.Clone())));
            bytes[5] ^= 0x10;
            Assert.NotEqual(crc, CRC.CalculateCRC(new MemoryStream(bytes)));
        }
    }
}
