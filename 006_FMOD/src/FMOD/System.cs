/*
 * Forwards each call to the native system functions through the handle stored by setRaw, and
 * returns the native RESULT as is. createSound and playSound receive a native handle by reference.
 * They wrap it in a new Sound or Channel only when the call returns OK, so a failed call never
 * hands back a wrapper around an empty handle.
 */
using System;
using System.Text;
using System.Runtime.InteropServices;
namespace FMOD
{
    /// <summary>
    /// The engine's system object: made by Factory.System_Create, then a driver is chosen and init
    /// opens it; sounds are created and played through it.
    /// </summary>
    public class System
    {
        /// <summary>
        /// Zero until setRaw stores the native system handle. No method checks it before use.
        /// </summary>
        private IntPtr systemraw;

        public RESULT release()
        {
            return FMOD_System_Release(systemraw);
        }

        public RESULT getVersion(ref uint version)
        {
            return FMOD_System_GetVersion(systemraw, ref version);
        }

        public RESULT getNumDrivers(ref int numdrivers)
        {
            return FMOD_System_GetNumDrivers(systemraw, ref numdrivers);
        }

        /// <summary>
        /// The native call writes the driver name into name, and namelen tells it the buffer size,
        /// so pass a value no larger than the builder's capacity.
        /// </summary>
        public RESULT getDriverInfo(int id, StringBuilder name, int namelen, ref GUID guid)
        {
            return FMOD_System_GetDriverInfo(systemraw, id, name, namelen, ref guid);
        }

        public RESULT setDriver(int driver)
        {
            return FMOD_System_SetDriver(systemraw, driver);
        }

        public RESULT init(int maxchannels, INITFLAG flags, IntPtr extradriverdata)
        {
            return FMOD_System_Init(systemraw, maxchannels, flags, extradriverdata);
        }

        public RESULT close()
        {
            return FMOD_System_Close(systemraw);
        }

        public RESULT createSound(string name, MODE mode, ref Sound sound)
        {
            IntPtr soundraw = new IntPtr();
            // No extended info is passed, and name is marshalled as a string. The new handle comes
            // back through soundraw, which starts at zero.
            RESULT result = FMOD_System_CreateSound(systemraw, name, mode, IntPtr.Zero, ref soundraw);
            // As in Factory.System_Create, a failed call leaves the caller's reference unchanged.
            if (result != RESULT.OK)
            {
                return result;
            }

            // Each success builds a new Sound and replaces the caller's reference. The Sound it
            // pointed to before is not released here.
            sound = new Sound();
            sound.setRaw(soundraw);
            return result;
        }

        public RESULT playSound(CHANNELINDEX channelid, Sound sound, bool paused, ref Channel channel)
        {
            IntPtr channelraw = new IntPtr();
            // sound must not be null, because getRaw is called on it before the native call runs.
            // channelid FREE, which is -1, lets the engine choose the channel.
            RESULT result = FMOD_System_PlaySound(systemraw, channelid, sound.getRaw(), paused ? 1 : 0, ref channelraw);
            if (result != RESULT.OK)
            {
                return result;
            }

            // As in createSound, the wrapper is built only on OK. Any Channel the caller held
            // before is left as it was.
            channel = new Channel();
            channel.setRaw(channelraw);
            return result;
        }

        public void setRaw(IntPtr system)
        {
            systemraw = system;
        }

        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_System_Release(IntPtr system);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_System_GetVersion(IntPtr system, ref uint version);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_System_GetNumDrivers(IntPtr system, ref int numdrivers);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_System_GetDriverInfo(IntPtr system, int id, StringBuilder name, int namelen, ref GUID guid);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_System_SetDriver(IntPtr system, int driver);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_System_Init(IntPtr system, int maxchannels, INITFLAG flags, IntPtr extradriverdata);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_System_Close(IntPtr system);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_System_CreateSound(IntPtr system, string name_or_data, MODE mode, IntPtr exinfo, ref IntPtr sound);
        [DllImport(VERSION.dll)]
        private static extern RESULT FMOD_System_PlaySound(IntPtr system, CHANNELINDEX channelid, IntPtr sound, int paused, ref IntPtr channel);
    }
}
