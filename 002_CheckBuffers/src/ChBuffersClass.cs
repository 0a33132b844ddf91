/*
 * Compares the first length bytes of two byte arrays by pinning both and passing their addresses
 * to the C runtime memcmp, which returns true only when memcmp returns zero.
 */
using System;
using System.Runtime.InteropServices;

namespace CheckBuffers
{
    public class ChBuffersClass
    {
        [DllImport("MSVCRT.DLL")]
        public static extern int memcmp(IntPtr buf1, System.IntPtr buf2, int count);
        public unsafe bool AreBuffersEquals(byte[] buf1, byte[] buf2, int length)
        {
            bool areBuffersEquals = false;
            // Taking &buf[0] makes an empty or null array throw before memcmp is called.
            fixed (byte* p1 = &buf1[0])
            {
                fixed (byte* p2 = &buf2[0])
                {
                    if (memcmp(new IntPtr(p1), new IntPtr(p2), length) == 0)
                    {
                        areBuffersEquals = true;
                    }
                    else
                    {
                        areBuffersEquals = false;
                    }
                }
            }

            return areBuffersEquals;
        }
    }
}
