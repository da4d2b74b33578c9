/*
 * Raster gives one-byte-per-pixel access to locked bitmap data, addressing pixel (x, y) at Scan0 +
 * x + y * Stride.
 */
using System.Drawing.Imaging;
using static UCILib.ImageCodec;

namespace UCILib
{
    public class PhotoShoop
    {
        public PhotoShoop()
        {
        }

        protected class Raster
        {
            /// <summary>
            /// The pointer is only valid while the bitmap stays locked.
            /// </summary>
            unsafe private byte* Scan0;
            private int Stride;

            public unsafe Raster(BitmapData bmd)
            {
                Scan0 = (byte*)bmd.Scan0;
                Stride = bmd.Stride;
            }

            public unsafe byte GetPixel(int x, int y) => Scan0[x + (y * Stride)];
            public unsafe void SetPixel(int x, int y, byte Value) { Scan0[x + (y * Stride)] = Value; }

        }
    }
}
