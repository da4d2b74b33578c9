/*
 * Provides three run-length image codecs, each built as a display name plus an encoder and a
 * decoder delegate: 5-6-5 colour with 16-bit counts, 24-bit BGR with 16-bit counts, and 8-bit
 * palette indices with 8-bit counts after a 256-entry 5-6-5 palette. Each encoder first passes the
 * bitmap through PreProcessImage, which fits it onto a magenta canvas of the target size and, for
 * the indexed codec, dithers it to a palette through ConvertToIndexed and GetNearestIndex. Every
 * format ends with one final colour that has no count, and each decoder fills all remaining pixels
 * with it.
 */
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;

namespace UCILib
{
    public class ImageCodec
    {
        private readonly string name;
        private readonly Encoder encoder;
        private readonly Decoder decoder;

        protected ImageCodec(string name, Encoder encoder, Decoder decoder)
        {
            this.name = name;
            this.encoder = encoder;
            this.decoder = decoder;
        }

        public string Name { get => name; }

        /// <summary>
        /// The stream is rewound and truncated first so no bytes from earlier, longer content stay
        /// after the new data; the decoders treat the end of the stream as the end of the last run.
        /// </summary>
        public void Encode(Stream stream, Bitmap img, short width, short height)
        {
            stream.Position = 0;
            stream.SetLength(0);
            encoder(stream, img, width, height);
            stream.Flush();
        }
        public Bitmap Decode(Stream stream, short width, short height)
        {
            stream.Position = 0;
            return decoder(stream, width, height);
        }

        /// <summary>
        /// Unpacks blue from the lowest bits, then green, then red, and rounds each field up to the
        /// 0..255 range. For 5-6-5, a green field of 32 becomes 32*255/63 = 129.5, which rounds to
        /// 130, and 0xF800 decodes to pure red (31 maps to 255).
        /// </summary>
        protected static Color DecodeColor(int color, byte rbits, byte gbits, byte bbits)
        {
            int r, g, b, bitmask, shift;

            shift = 0;
            bitmask = (1 << bbits) - 1;
            b = (color & (bitmask << shift)) >> shift;
            b = (int)Math.Round((double)b * 255 / bitmask);
            shift += bbits;
            bitmask = (1 << gbits) - 1;
            g = (color & (bitmask << shift)) >> shift;
            g = (int)Math.Round((double)g * 255 / bitmask);
            shift += gbits;
            bitmask = (1 << rbits) - 1;
            r = (color & (bitmask << shift)) >> shift;
            r = (int)Math.Round((double)r * 255 / bitmask);
            shift += rbits;

            return Color.FromArgb(r, g, b);
        }

        /// <summary>
        /// Packs the channels in the same order as DecodeColor but scales down with floor, so a
        /// round trip can lose precision. For example, red 200 with 5 bits gives floor(200*31/255)
        /// = 24, shifted left 11 to 49152; decoding 24 gives 197.
        /// </summary>
        protected static int EncodeColor(Color color, byte rbits, byte gbits, byte bbits)
        {
            int r, g, b;

            int shift = 0;
            int bits = (1 << bbits) - 1;
            b = (int)Math.Floor(color.B * bits / 255D);
            b <<= shift;
            shift += bbits;
            bits = (1 << gbits) - 1;
            g = (int)Math.Floor(color.G * bits / 255D);
            g <<= shift;
            shift += gbits;
            bits = (1 << rbits) - 1;
            r = (int)Math.Floor(color.R * bits / 255D);
            r <<= shift;
            shift += rbits;

            return r | g | b;
        }

        /// <summary>
        /// Each access builds a new ImageCodec instance.
        /// </summary>
        public static ImageCodec ic16bRLE16 => new ImageCodec("16 bit RGB (RLE 16)", Encode_16_16, Decode_16_16);
        public static ImageCodec ic24bRLE16 => new ImageCodec("24 bit RGB (RLE 16)", Encode_24_16, Decode_24_16);
        public static ImageCodec ic8bRLE8 => new ImageCodec("8 bit indexed (RLE 8)", Encode_8_8, Decode_8_8);

        /// <summary>
        /// RLE16 encoding scheme for 16-bit RGB images with embedded under/overflow indicators
        /// </summary>
        protected static void Encode_16_16(Stream stream, Bitmap img, short w, short h)
        {
            BinaryWriter bw = new BinaryWriter(stream);
            var outBMP = PreProcessImage(img, w, h, PixelFormat.Format24bppRgb);

            // The first run is seeded with pixel (0,0) and count 0, so the first loop pass matches
            // and increments it rather than writing an empty run.
            ushort symbol = (ushort)EncodeColor(outBMP.GetPixel(0, 0), 5, 6, 5);
            ushort count = 0;

            for (int row = 0; row < h; row++)
            {
                for (int col = 0; col < w; col++)
                {
                    ushort pixel = (ushort)EncodeColor(outBMP.GetPixel(col, row), 5, 6, 5);
                    // Runs are split at 65535 so the count fits in a ushort, and a longer stretch
                    // of one colour becomes several runs of that colour.
                    if (pixel != symbol || count == ushort.MaxValue)
                    {
                        bw.Write(symbol);
                        bw.Write(count);
                        symbol = pixel;
                        count = 0;
                    }
                    count++;
                }
            }
            // Only the colour of the last run is written, and the decoder lets it cover every
            // remaining pixel.
            bw.Write(symbol);
            if (outBMP != img) outBMP.Dispose();
        }
        /// <summary>
        /// RLE16 decoding scheme for 16-bit RGB images with embedded under/overflow indicators
        /// </summary>
        protected static unsafe Bitmap Decode_16_16(Stream stream, short w, short h)
        {
            BinaryReader br = new BinaryReader(stream);

            Bitmap outBMP = new Bitmap(w, h, PixelFormat.Format24bppRgb);
            BitmapData bmd = outBMP.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, outBMP.PixelFormat);

            int totalPix = w * h;
            int offset = 0;
            byte* imgptr = (byte*)bmd.Scan0;

            while (totalPix > 0)
            {
                Color symbol = DecodeColor(br.ReadUInt16(), 5, 6, 5);
                int count = 0;
                // When the stream ends right after a colour, that colour is the countless final
                // run, and count stays 0.
                if (stream.Position < stream.Length)
                    count = br.ReadUInt16();
                // A count of zero, or one larger than the number of pixels still to fill, is
                // clamped to the remaining pixels, so writes never go past the locked bitmap.
                if (count <= 0 || count > totalPix)
                    count = totalPix;

                for (int i = 0; i < count; i++)
                {
                    // Format24bppRgb stores each pixel as blue, green, red bytes.
                    imgptr[offset] = symbol.B;
                    imgptr[offset + 1] = symbol.G;
                    imgptr[offset + 2] = symbol.R;
                    offset += 3;
                    // A row holds 3*w data bytes, but rows are Stride bytes apart because of
                    // padding. For example, w=5 gives 15 bytes and a stride of 16, so the pointer
                    // moves by Stride and the offset resets.
                    if (offset >= (3 * w))
                    {
                        offset = 0;
                        imgptr += bmd.Stride;
                    }
                }
                totalPix -= count;
            }

            outBMP.UnlockBits(bmd);
            return outBMP;
        }

        /// <summary>
        /// RLE16 encoding scheme for 24-bit RGB images
        /// </summary>
        protected static void Encode_24_16(Stream stream, Bitmap img, short w, short h)
        {
            BinaryWriter bw = new BinaryWriter(stream);
            var outBMP = PreProcessImage(img, w, h, PixelFormat.Format24bppRgb);

            Color symbol = outBMP.GetPixel(0, 0);
            // Only the RGB bits are compared, with alpha masked off, while symbol keeps the Color
            // so its bytes can be written.
            int symRGB = symbol.ToArgb() & 0xffffff;
            ushort count = 0;

            for (int row = 0; row < h; row++)
            {
                for (int col = 0; col < w; col++)
                {
                    int pixel = outBMP.GetPixel(col, row).ToArgb() & 0xffffff;
                    if (pixel != symRGB || count == ushort.MaxValue)
                    {
                        // Writes the colour as B, G, R, matching the order Decode_24_16 copies
                        // into the bitmap.
                        bw.Write(symbol.B);
                        bw.Write(symbol.G);
                        bw.Write(symbol.R);
                        bw.Write(count);
                        symRGB = pixel;
                        symbol = outBMP.GetPixel(col, row);
                        count = 0;
                    }
                    count++;
                }
            }
            bw.Write(symbol.B);
            bw.Write(symbol.G);
            bw.Write(symbol.R);
            if (outBMP != img) outBMP.Dispose();
        }
        /// <summary>
        /// RLE16 decoding scheme for 24-bit RGB images
        /// </summary>
        protected static unsafe Bitmap Decode_24_16(Stream stream, short w, short h)
        {
            BinaryReader br = new BinaryReader(stream);

            Bitmap outBMP = new Bitmap(w, h, PixelFormat.Format24bppRgb);
            BitmapData bmd = outBMP.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, outBMP.PixelFormat);

            int totalPix = w * h;
            int offset = 0;
            byte[] bgr = new byte[3];
            byte* imgptr = (byte*)bmd.Scan0;
            if (imgptr == null) throw new Exception("Error creating decoded image!");

            while (totalPix > 0)
            {
                // Reads the three colour bytes already in the B, G, R order the bitmap expects.
                br.Read(bgr, 0, 3);
                int count = 0;
                if (stream.Position < stream.Length)
                    count = br.ReadUInt16();

                if (count <= 0 || count > totalPix)
                    count = totalPix;

                for (int i = 0; i < count; i++)
                {
                    imgptr[offset] = bgr[0];
                    imgptr[offset + 1] = bgr[1];
                    imgptr[offset + 2] = bgr[2];
                    offset += 3;
                    if (offset >= (3 * w))
                    {
                        offset = 0;
                        imgptr += bmd.Stride;
                    }
                }
                totalPix -= count;
            }

            outBMP.UnlockBits(bmd);
            return outBMP;
        }

        /// <summary>
        /// RLE8 encoding scheme for indexed (palettized) images
        /// </summary>
        protected static unsafe void Encode_8_8(Stream stream, Bitmap img, short w, short h)
        {
            BinaryWriter bw = new BinaryWriter(stream);
            var outBMP = PreProcessImage(img, w, h, PixelFormat.Format8bppIndexed);
            Color[] pal = outBMP.Palette.Entries;
            // The palette is always written as 256 16-bit entries (512 bytes), padded with 0 when
            // it is shorter, because Decode_8_8 reads exactly 256.
            for (int i = 0; i < 256; i++) 
            {
                bw.Write((ushort)(i < pal.Length ? EncodeColor(pal[i], 5, 6, 5) : 0));
            }

            // Reads the raw index bytes of the locked bitmap one row at a time, and advances by
            // Stride after each row to skip padding.
            BitmapData bmd = outBMP.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.ReadOnly, outBMP.PixelFormat);
            byte* imgptr = (byte*)bmd.Scan0;

            byte symbol = *imgptr;
            // The count is a byte, so runs are split at 255 pixels.
            byte count = 0;

            for (int row = 0; row < h; row++)
            {
                for (int col = 0; col < w; col++)
                {
                    byte pixel = imgptr[col];
                    if (pixel != symbol || count == byte.MaxValue)
                    {
                        bw.Write(symbol);
                        bw.Write(count);
                        count = 0;
                        symbol = pixel;
                    }
                    count++;
                }

                imgptr += bmd.Stride;
            }
            bw.Write(symbol);

            outBMP.UnlockBits(bmd);
            if (outBMP != img) outBMP.Dispose();
        }
        /// <summary>
        /// RLE8 decoding scheme for indexed (palettized) images
        /// </summary>
        protected static unsafe Bitmap Decode_8_8(Stream stream, short w, short h)
        {
            BinaryReader br = new BinaryReader(stream);

            Bitmap outBMP = new Bitmap(w, h, PixelFormat.Format8bppIndexed);
            // Palette returns a copy, so the entries are edited there and assigned back before
            // they take effect.
            var p = outBMP.Palette;
            for (int i = 0; i < 256; i++) 
            {
                p.Entries[i] = DecodeColor(br.ReadUInt16(), 5, 6, 5);
            }
            outBMP.Palette = p;
            BitmapData bmd = outBMP.LockBits(new Rectangle(0, 0, w, h), ImageLockMode.WriteOnly, outBMP.PixelFormat);
            int totalPix = w * h;
            int offset = 0;
            byte* imgptr = (byte*)bmd.Scan0;

            while (totalPix > 0)
            {
                byte symbol = br.ReadByte();
                int count = 0;
                if (stream.Position < stream.Length)
                    count = br.ReadByte();
                if (count <= 0 || count > totalPix)
                    count = totalPix;

                for (int i = 0; i < count; i++)
                {
                    imgptr[offset] = symbol;

                    // Indexed pixels take one byte each, so a row ends after w bytes.
                    if (++offset >= w)
                    {
                        offset = 0;
                        imgptr += bmd.Stride;
                    }
                }
                totalPix -= count;
            }

            outBMP.UnlockBits(bmd);
            return outBMP;
        }

        /// <summary>
        /// Returns the input bitmap itself when its format and size already match, and otherwise
        /// returns a new bitmap. Callers dispose the result only when it differs from the input.
        /// </summary>
        protected static Bitmap PreProcessImage(Bitmap img, short width, short height, PixelFormat format)
        {
            Bitmap outBMP;

            var ia = new ImageAttributes();
            int imgw = img.Size.Width;
            int imgh = img.Size.Height;

            if (img.PixelFormat != format || imgw != width || imgh != height)
            {
                // For the indexed format, drawing is done on a 24-bit canvas because Graphics
                // cannot draw onto an indexed bitmap; the canvas is then converted.
                outBMP = new Bitmap(width, height, format == PixelFormat.Format8bppIndexed ? PixelFormat.Format24bppRgb : format);
                var ga = Graphics.FromImage(outBMP);
                // Magenta fills any border that the scaled image does not cover.
                ga.Clear(Color.Magenta);

                // Only images larger than the target are scaled down, keeping their aspect ratio;
                // smaller images keep their size and are centred. For example, 400x200 into
                // 100x100 has a ratio of 2 > 1, which gives 100x50 drawn at (0,25).
                if (imgw > width || imgh > height)
                {
                    double aspectRatio = (double)imgw / imgh;
                    if (aspectRatio > (double)width / height)
                    {
                        imgw = width;
                        imgh = (int)(imgw / aspectRatio);
                    }
                    else
                    {
                        imgh = height;
                        imgw = (int)(imgh * aspectRatio);
                    }
                }

                ga.DrawImage(img, new Rectangle((width - imgw) >> 1, (height - imgh) >> 1, imgw, imgh), 0, 0, img.Size.Width, img.Size.Height, GraphicsUnit.Pixel, ia);
                ga.Flush();
                ga.Dispose();

                if (format == PixelFormat.Format8bppIndexed)
                {
                    var rgbBMP = outBMP;
                    outBMP = ConvertToIndexed(rgbBMP);
                    rgbBMP.Dispose();
                }
            }
            else
            {
                outBMP = img;
            }

            return outBMP;
        }

        /// <summary>
        /// Maps a 24-bit image to the new bitmap's default palette with error diffusion. Each
        /// pixel's quantisation error is spread to its right neighbour with weight 7/16 and to the
        /// pixels below-left, below and below-right with weights 3/16, 5/16 and 1/16.
        /// </summary>
        public static unsafe Bitmap ConvertToIndexed(Bitmap img)
        {
            int width = img.Size.Width;
            int height = img.Size.Height;
            // The clone is modified while the error is spread, so the caller's bitmap is left
            // unchanged.
            Bitmap rgbBMP = img.Clone(new Rectangle(0, 0, width, height), img.PixelFormat);
            Bitmap outBMP = new Bitmap(width, height, PixelFormat.Format8bppIndexed);
            Color[] outputPal = outBMP.Palette.Entries;
            BitmapData newmd = outBMP.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.WriteOnly, PixelFormat.Format8bppIndexed);
            BitmapData oldmd = rgbBMP.LockBits(new Rectangle(0, 0, width, height), ImageLockMode.ReadWrite, PixelFormat.Format24bppRgb);

            byte* outptr = (byte*)newmd.Scan0;
            byte* inptr = (byte*)oldmd.Scan0;
            int stride = oldmd.Stride;
            for (int h = 0; h < height; h++)
            {
                int offset = 0;
                for (int w = 0; w < width; w++)
                {
                    PalResult result = GetNearestIndex(outputPal, Color.FromArgb(inptr[offset + 2], inptr[offset + 1], inptr[offset + 0]));

                    outptr[w] = result.Index;
                    // Neighbours outside the image edges are skipped, so the pointer arithmetic
                    // stays inside the locked rows.
                    if (w != width - 1) result.Adjust(inptr + offset + 3, 7);
                    if (h != height - 1)
                    {
                        if (w != 0) result.Adjust(inptr + stride + offset - 3, 3);
                        result.Adjust(inptr + stride + offset, 5);
                        if (w != width - 1) result.Adjust(inptr + stride + offset + 3, 1);
                    }
                    offset += 3;
                }
                inptr += stride;
                outptr += newmd.Stride;
            }

            rgbBMP.UnlockBits(oldmd);
            rgbBMP.Dispose();
            outBMP.UnlockBits(newmd);

            return outBMP;
        }

        /// <summary>
        /// Uses the sum of absolute channel differences, which is at most 765, so the starting
        /// value of 1024 ensures index 0 is taken first. Ties keep the lower index, the search
        /// stops at an exact match, and the palette must have at least 256 entries.
        /// </summary>
        protected static PalResult GetNearestIndex(Color[] palette, Color color)
        {
            int newindex = 0;
            int lastdelta = 1024;

            for (int i = 0; i < 256; i++)
            {
                Color tmp = palette[i];
                int delta = Math.Abs(color.R - tmp.R) + Math.Abs(color.G - tmp.G) + Math.Abs(color.B - tmp.B);
                if (delta < lastdelta)
                {
                    newindex = i;
                    lastdelta = delta;
                    if (lastdelta == 0) break;
                }
            }

            return new PalResult(palette, color, newindex);
        }

        protected delegate void Encoder(Stream stream, Bitmap img, short w, short h);
        protected delegate Bitmap Decoder(Stream stream, short w, short h);

        /// <summary>
        /// Holds the chosen index and the signed per-channel error (source minus palette colour)
        /// that ConvertToIndexed spreads to neighbouring pixels.
        /// </summary>
        public class PalResult
        {
            public readonly byte Index;
            public readonly int ErrR, ErrG, ErrB;

            public PalResult(Color[] palette, Color color, int index)
            {
                this.Index = (byte)index;
                Color cmp = palette[index];
                this.ErrR = color.R - cmp.R;
                this.ErrG = color.G - cmp.G;
                this.ErrB = color.B - cmp.B;
            }

            public Color Adjust(Color color, int magnitude) => Color.FromArgb(ChAdj(color.R, ErrR, magnitude), ChAdj(color.G, ErrG, magnitude), ChAdj(color.B, ErrB, magnitude));
            /// <summary>
            /// Adjusts the pixel's bytes in place in B, G, R order, matching the 24-bit layout.
            /// </summary>
            public unsafe void Adjust(byte* ptr, int magnitude)
            {
                *(ptr + 0) = ChAdj(*(ptr + 0), ErrB, magnitude);
                *(ptr + 1) = ChAdj(*(ptr + 1), ErrG, magnitude);
                *(ptr + 2) = ChAdj(*(ptr + 2), ErrR, magnitude);
            }

            /// <summary>
            /// Adds error*magnitude/16 using an arithmetic shift, which rounds toward negative
            /// infinity, and clamps the result to 0..255. For example, an error of 20 with weight 7
            /// gives 140&gt;&gt;4 = 8, while -20 gives -140&gt;&gt;4 = -9.
            /// </summary>
            private byte ChAdj(int val, int adjust, int magnitude)
            {
                int tmp;
                tmp = val + ((adjust * magnitude) >> 4);
                return (byte)(tmp > 0xff ? 0xff : tmp < 0 ? 0 : tmp);
            }
        }
    }
}
