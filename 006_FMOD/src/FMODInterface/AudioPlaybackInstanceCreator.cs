/*
 * Keeps one shared AudioPlayback that is created on first request; DisposeInstance disposes it and
 * clears the field, so the next CreateInstance builds a new one.
 */
namespace FMODInterface
{
    public static class AudioPlaybackInstanceCreator
    {
        private static AudioPlayback _audioPlayback;

        public static AudioPlayback CreateInstance()
        {
            if (_audioPlayback == null)
                _audioPlayback = new AudioPlayback();

            return _audioPlayback;
        }
        public static void DisposeInstance()
        {
            if(_audioPlayback != null)
            {
                _audioPlayback.Dispose();
                _audioPlayback = null;
            }
        }
    }
}
