using System.IO;

namespace UCILib
{
    public abstract class CRC
    {
        /// <summary>
        /// Calculates the CRC for a datastream, from its position to its end. That part is loaded in whole, so it must fit in memory.
        /// </summary>
        public static uint CalculateCRC(Stream stream)
        {
            if (Table == null)
                GenerateTable(0x8001801B);
            var buffer = new byte[stream.Length - stream.Position];
            int read = 0, n;
            while (read < buffer.Length && (n = stream.Read(buffer, read, buffer.Length - read)) > 0)
                read += n;
            uint checkSum = uint.MaxValue;
            foreach (byte b in buffer)
                checkSum = Table[(checkSum ^ b) & 0xFF] ^ (checkSum >> 8);
            return ~checkSum;
        }
        private static uint[] Table;

        private static uint BitReverse(uint x, int n)
        {
            uint bit = 1u << (n - 1);
            uint result = 0;
            for (int i = 0; i < n; ++i)
            {
                if ((x & 1) > 0) result |= bit;
                x >>= 1;
                bit >>= 1;
            }
            return result;
        }

        private static void GenerateTable(uint poly)
        {
            // The table is filled before it is published, so another thread never reads it half made.
            var table = new uint[256];

            for (uint i = 0; i < 256; ++i)
            {
                var val = BitReverse(i, 8) << 24;
                for (uint j = 0; j < 8; ++j)
                    if ((val & 0x80000000) != 0)
                        val = (val << 1) ^ poly;
                    else
                        val <<= 1;
                table[i] = BitReverse(val, 32);
            }
            Table = table;
        }
    }
}
