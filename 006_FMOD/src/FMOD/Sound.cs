using System;
using System.Runtime.InteropServices;
namespace FMOD
{
    /// <summary>
    /// A sound made by System.createSound; releasing it ends the channels that play it.
    /// </summary>
    public class Sound
    {
        private IntPtr soundraw;

        public RESULT release()
        {
            return FMOD_Sound_Release(soundraw);
        }

        public void setRaw(IntPtr sound)
        {
            soundraw = sound;
        }

        public IntPtr getRaw()
        {
            return soundraw;
        }

        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_Sound_Release(IntPtr sound);
    }
}
