/*
 * Holds the version number and the native library name that DllImport binds to.
 */
namespace FMOD
{
    public class VERSION
    {
        public const int number = 271877;
        public const string dll = "fmodex";
    }
}
