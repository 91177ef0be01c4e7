namespace FMOD
{
    /// <summary>
    /// Result of every engine call, with the values of FMOD_RESULT in the FMOD Ex C API. Only OK
    /// and the errors of the calls this binding makes are held.
    /// </summary>
    public enum RESULT
    {
        OK = 0,
        ERR_FILE_NOTFOUND = 23,
        ERR_FORMAT = 25,
        ERR_INITIALIZED = 32,
        ERR_INVALID_HANDLE = 36,
        ERR_INVALID_PARAM = 37,
        ERR_UNINITIALIZED = 79
    }
}
