namespace FMOD
{
    /// <summary>
    /// FMOD_CHANNELINDEX of System::playSound; FREE lets the engine pick a free channel.
    /// </summary>
    public enum CHANNELINDEX
    {
        FREE = -1
    }
}
