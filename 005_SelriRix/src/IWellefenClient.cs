/*
 * Declares one method through which a job ID and its CRC are offered, answered with a bool.
 */
namespace SelriRix
{
    public interface IWellefenClient
    {
        bool RecieveJobUpdateOffer(string JobID, string JobCRC);
    }
}
