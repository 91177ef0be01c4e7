namespace FMOD
{
    /// <summary>
    /// FMOD_INITFLAGS of System::init.
    /// </summary>
    public enum INITFLAG
    {
        NORMAL = 0x00000000
    }
}
