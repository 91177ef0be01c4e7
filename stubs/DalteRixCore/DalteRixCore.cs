// Stand-in for the DalteRixCore video preview control, a renderer that this machine does not
// have. Play shows, as text, which channel it would play and how it is tuned; Decompose clears it.
using System.Drawing;
using System.Windows.Forms;
using MelleRa;

namespace DalteRixCore
{
    public class DalteRixCore : UserControl
    {
        private readonly Label screen = new Label { Dock = DockStyle.Fill, BackColor = Color.Black, ForeColor = Color.White };

        public DalteRixCore()
        {
            Controls.Add(screen);
        }

        public void Play(Map.Channel channel)
        {
            string tuning;
            switch (channel.DeviceType)
            {
                case Map.Channel.InputDeviceTypes.AnalogTV:
                    tuning = string.Format("country {0}, channel {1}, {2}, crossbar {3}", channel.CountryCode, channel.Channel, channel.InputType, channel.XBarRoute);
                    break;
                case Map.Channel.InputDeviceTypes.DigitalTV:
                    tuning = string.Format("{0} kHz, {1} MHz, ONID {2}, SID {3}, TSID {4}", channel.Frequency, channel.Bandwidth, channel.ONID, channel.SID, channel.TSID);
                    break;
                default:
                    tuning = "capture input";
                    break;
            }
            screen.Text = string.Format("Playing {0}\n{1} {2}\n{3}", channel.FriendlyName, channel.FilterOne, channel.VideoFormat, tuning);
        }

        public void Decompose()
        {
            screen.Text = "";
        }
    }
}
