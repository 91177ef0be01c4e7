/*
 * Wraps one native channel handle and forwards each call to the matching native function,
 * returning its RESULT untouched. Booleans cross the boundary as int: true and false go in as 1
 * and 0, and any nonzero value coming back counts as true.
 */
using System;
using System.Runtime.InteropServices;
namespace FMOD
{
    /// <summary>
    /// A playing sound, made by System.playSound. Volume runs from 0 to 1 and pan from -1 (left) to
    /// 1 (right); once stopped, the channel's handle is no longer valid.
    /// </summary>
    public class Channel
    {
        /// <summary>
        /// Zero until setRaw stores the handle that System.playSound receives. Every method passes
        /// it on as is, without checking it.
        /// </summary>
        private IntPtr channelraw;

        public RESULT stop()
        {
            return FMOD_Channel_Stop(channelraw);
        }

        public RESULT setPaused(bool paused)
        {
            // true becomes 1 and false becomes 0 for the native int parameter.
            return FMOD_Channel_SetPaused(channelraw, paused ? 1 : 0);
        }

        public RESULT getPaused(ref bool paused)
        {
            int value = 0;
            RESULT result = FMOD_Channel_GetPaused(channelraw, ref value);
            // paused is overwritten even when the call fails. value starts at 0, so if the native
            // call leaves it unwritten, the result is false.
            paused = value != 0;
            return result;
        }

        public RESULT setVolume(float volume)
        {
            return FMOD_Channel_SetVolume(channelraw, volume);
        }

        public RESULT getVolume(ref float volume)
        {
            return FMOD_Channel_GetVolume(channelraw, ref volume);
        }

        public RESULT setPan(float pan)
        {
            return FMOD_Channel_SetPan(channelraw, pan);
        }

        public RESULT getPan(ref float pan)
        {
            return FMOD_Channel_GetPan(channelraw, ref pan);
        }

        public void setRaw(IntPtr channel)
        {
            channelraw = channel;
        }

        /// <summary>
        /// Every import names its library through the VERSION.dll constant, so all calls go to the
        /// same native module.
        /// </summary>
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_Channel_Stop(IntPtr channel);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_Channel_SetPaused(IntPtr channel, int paused);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_Channel_GetPaused(IntPtr channel, ref int paused);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_Channel_SetVolume(IntPtr channel, float volume);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_Channel_GetVolume(IntPtr channel, ref float volume);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_Channel_SetPan(IntPtr channel, float pan);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_Channel_GetPan(IntPtr channel, ref float pan);
    }
}
