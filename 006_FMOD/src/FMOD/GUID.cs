using System.Runtime.InteropServices;
namespace FMOD
{
    /// <summary>
    /// FMOD_GUID, the identifier of a sound card that System::getDriverInfo fills in.
    /// </summary>
    [StructLayout(LayoutKind.Sequential)]
    public struct GUID
    {
        public uint Data1;
        public ushort Data2;
        public ushort Data3;
        [MarshalAs(UnmanagedType.ByValArray, SizeConst = 8)]
        public byte[] Data4;
    }
}
