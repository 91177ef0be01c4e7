using System;


namespace SelriRix
{
    /// <summary>
    /// RegisterWithServer hands over an IWellefenClient, which gives the server a way to call back
    /// into that client, such as offering job updates.
    /// </summary>
    public interface IWellefenServer
    {
        /// <summary>
        /// Sent on registration; only ScreenSaver clients are meant to use Ping.
        /// </summary>
        public enum ClientType
        {
            Player,
            ScreenSaver
        }

        /// <summary>
        /// HTTPURL is passed by reference, so the server can replace it, and callers should read it
        /// back after the call.
        /// </summary>
        string PingServer(string rdd_IDD, DateTime LocalClientTime, string LocalTimeZone, ref string HTTPURL);

        // Used by clients to register with the server.
        void RegisterWithServer(
            string rdd_ID,
            string Instance_ID,
            IWellefenClient CallingClient,
            DateTime ClientTime,
            TimeZone ClientTimeZone,
            ClientType ClientType,
            string[,] ActiveJobs,
            int reportedPollInterval, 
            ref string strClientToServer,
            ref string strClientToServerData,
            ref string strServerToClient);

        // Used by clients to pull the updated payload during the
        // coordinated playback prep.
        void GetPayload(ref string strServerToClient);

        /// <summary>
        /// This is used by clients that just played coordinated jobs to hand off stats to the server
        /// </summary>
        void AcceptClientPlayLog(string RDD_ID, System.Data.DataSet PlayLog);

        /// <summary>
        /// This is used by clients to report their hardware and software errors to the server.
        /// </summary>
        void AcceptClientErrorLog(string RDD_ID, System.Data.DataSet ErrorLog);

        /// <summary>
        /// This is used by screensavers to periodically check in with the server. when supported by a client, this should keep the server aware the client is still there without occupying it with full
        /// registrations periodically. Screensavers should be the only clients that will issue this command.
        /// </summary>
        void Ping(string RDD_ID);

    }
}
