/*
 * Creates the native FMOD system through the library named in VERSION.dll and wraps its raw
 * pointer in a managed FMOD.System. On a non-OK result the caller's reference is left untouched
 * and the error code is returned.
 */
using System;
using System.Runtime.InteropServices;
namespace FMOD
{
    public class Factory
    {
        [DllImport(FMOD.VERSION.dll)]
        private static extern RESULT FMOD_System_Create(ref IntPtr system);

        public static RESULT System_Create(ref FMOD.System system)
        {
            RESULT result  = RESULT.OK;
            
            IntPtr   rawptr = new IntPtr();
            FMOD.System obj    = null;

            result = FMOD_System_Create(ref rawptr);
            if (result != FMOD.RESULT.OK)
            {
                return result;
            }

            obj = new FMOD.System();
            obj.setRaw(rawptr);
            
            system = obj;

            return result;
        }
    }
}
