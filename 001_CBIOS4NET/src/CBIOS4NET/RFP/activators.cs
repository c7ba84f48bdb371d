/*
 * Declares an empty Activator class and a sequentially laid out _GUID struct with a fixed
 * eight-byte Data4 buffer. A helper converts a pointer to that struct into a System.Guid field by
 * field.
 */
using System;
using System.Runtime.InteropServices;

namespace CBIOS4NET.RFP
{
    public class Activator
    {
    }
    
    // Helper
    [StructLayout(LayoutKind.Sequential)]
    public unsafe struct _GUID
    {
        public uint Data1;
        public ushort Data2;
        public ushort Data3;

        public fixed byte Data4[8];
    }
}

internal static class Helper
{
    public static unsafe Guid FromGUID(CBIOS4NET.RFP._GUID* guid)
    {
        return new Guid(guid->Data1, guid->Data2, guid->Data3,
            guid->Data4[0], guid->Data4[1], guid->Data4[2], guid->Data4[3],
            guid->Data4[4], guid->Data4[5], guid->Data4[6], guid->Data4[7]);
    }

    public static int MaxPasswordLength = 16;
}
