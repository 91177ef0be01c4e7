/*
 * Turns an engine result code into a short English message for display.
 */
namespace FMOD
{
    public class Error
    {
        /// <summary>
        /// The text of a result, for messages.
        /// </summary>
        public static string String(RESULT errcode)
        {
            // Only the seven named results have their own text. Any other value, such as an
            // integer cast to RESULT that the enum does not name, gets "Unknown error.".
            switch (errcode)
            {
                case RESULT.OK: return "No errors.";
                case RESULT.ERR_FILE_NOTFOUND: return "File not found.";
                case RESULT.ERR_FORMAT: return "Unsupported file or audio format.";
                case RESULT.ERR_INITIALIZED: return "Cannot call this command after System::init.";
                case RESULT.ERR_INVALID_HANDLE: return "An invalid object handle was used.";
                case RESULT.ERR_INVALID_PARAM: return "An invalid parameter was passed to this function.";
                case RESULT.ERR_UNINITIALIZED: return "This command failed because System::init was not called.";
                default: return "Unknown error.";
            }
        }
    }
}
