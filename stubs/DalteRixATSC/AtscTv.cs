// Stand-in for the DalteRixATSC control: an ATSC tuner device with its preview (a renderer),
// neither of which this machine has. Stations: physical channel 7 (KSTN 7.1 and 7.2), 13
// (WDIG 13.1) and 31 (KATS 31.1). Scan reports each physical channel from 2 to 69, and stops
// early once StopScanningChannels is set; Play shows, as text, which station it would play.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Threading;
using System.Windows.Forms;
using MelleRa;

namespace DalteRixATSC
{
    public class ATSCChannel
    {
        public class ChannelInfo
        {
            public string short_name;
            public int carrier_frequency;
        }

        public ChannelInfo channel = new ChannelInfo();
        public int physicalChannel;
        public int majorChannel;
        public int minorChannel;

        public override string ToString()
        {
            return string.Format("{0} {1}.{2}", channel.short_name, majorChannel, minorChannel);
        }
    }

    public class AtscTv : UserControl
    {
        public delegate void ScanProgressHandler(int channelCount, string signalName);
        public event ScanProgressHandler ScanProgress;

        private static readonly (int physical, string name, int minor)[] Stations =
        {
            (7, "KSTN", 1), (7, "KSTN", 2), (13, "WDIG", 1), (31, "KATS", 1)
        };

        private readonly Label screen = new Label { Dock = DockStyle.Fill, BackColor = Color.Black, ForeColor = Color.White };
        private bool captured;

        public AtscTv()
        {
            Controls.Add(screen);
        }

        public bool StopScanningChannels { get; set; }

        /// <summary>
        /// Opens the ATSC tuner device; the stand-in always has one.
        /// </summary>
        public bool CaptureATSC()
        {
            captured = true;
            return captured;
        }

        public List<ATSCChannel> Scan()
        {
            var found = new List<ATSCChannel>();
            StopScanningChannels = false;
            for (int physical = 2; physical <= 69 && captured && !StopScanningChannels; physical++)
            {
                string signal = "";
                foreach (var station in Stations)
                {
                    if (station.physical != physical) continue;
                    var channel = new ATSCChannel { physicalChannel = physical, majorChannel = physical, minorChannel = station.minor };
                    channel.channel.short_name = station.name;
                    channel.channel.carrier_frequency = CarrierFrequency(physical);
                    found.Add(channel);
                    signal = station.name;
                }
                ScanProgress?.Invoke(physical, signal);
                // Lets the form's Stop click through, as a tuner that waits for a lock would.
                Application.DoEvents();
                Thread.Sleep(20);
            }
            return found;
        }

        /// <summary>
        /// Plays a channel that a map holds: ONID, SID and TSID carry the physical, major and
        /// minor channel.
        /// </summary>
        public void Play(Map.Channel channel)
        {
            screen.Text = string.Format("Playing {0} {1}.{2}\nphysical channel {3}, {4} kHz", channel.FriendlyName, channel.SID, channel.TSID, channel.ONID, channel.Frequency);
        }

        public void stop()
        {
            screen.Text = "";
        }

        /// <summary>
        /// Centre frequency in kHz of a North American broadcast channel.
        /// </summary>
        private static int CarrierFrequency(int physical)
        {
            if (physical <= 4) return 57000 + (physical - 2) * 6000;
            if (physical <= 6) return 79000 + (physical - 5) * 6000;
            if (physical <= 13) return 177000 + (physical - 7) * 6000;
            return 473000 + (physical - 14) * 6000;
        }
    }
}
