using System;
namespace FMOD
{
    /// <summary>
    /// FMOD_MODE flags of System::createSound.
    /// </summary>
    [Flags]
    public enum MODE : uint
    {
        _2D = 0x00000008,
        HARDWARE = 0x00000020,
        CREATESTREAM = 0x00000080
    }
}
