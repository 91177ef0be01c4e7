/*
 * Declares a contract whose one call returns a serializable snapshot of device counts, call rate,
 * campaign and product details, timestamps and DataSet tables, so a caller reads the whole status
 * as one object.
 */
using System;
using System.Data;

namespace iWellefenInterService
{
    public interface iWellefenInterService
    {
        CurrentStatus GetStatus();

        /// <summary>
        /// Serializable lets the runtime's serializers copy every field, the DataSet members
        /// included.
        /// </summary>
        [Serializable]
        public class CurrentStatus
        {
            public int NumDevicesLicensed;
            public int NumDevicesMissing;
            public int NumDevicesCalling;

            public DataSet ClientMonitorData;
            
            public double CallsPerSec;
            public string LastProcessedCampaignName;
            public string LastProcessedCampaignDate;

            public DateTime LastClientCallIn;
            public DateTime ServiceStarted;
            public int LiveCampaigns;
            public string SpecialMessage;

            public string ProductRegisteredTo;
            public DataSet dsManifestData;
            public DataSet dsMediaData;
            public string ProductSerialNumber;
        }
    }
}
