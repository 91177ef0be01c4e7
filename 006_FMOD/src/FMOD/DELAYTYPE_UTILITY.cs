/*
 * Adds and subtracts 64-bit values stored as separate high and low 32-bit halves.
 */
namespace FMOD
{
    public class DELAYTYPE_UTILITY
    {

        void FMOD_64BIT_ADD(ref uint hi1, ref uint lo1, uint hi2, uint lo2)
        {
            // The carry is detected from the wrapped low sum, so hi1 must be updated before lo1
            // changes.
            hi1 = (hi1 + hi2 + (((lo1 + lo2) < lo1) ? 1 : (uint)0));
            lo1 = lo1 + lo2;
        }

        void FMOD_64BIT_SUB(ref uint hi1, ref uint lo1, uint hi2, uint lo2)
        {
            hi1 = hi1 - hi2 - (((lo1 - lo2) > lo1) ? 1 : (uint)0);
            lo1 = lo1 - lo2;
        }

    }
}
