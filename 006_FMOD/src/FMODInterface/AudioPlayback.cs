/*
 * Wraps one FMOD system and up to fifty streamed sounds, each kept in a numbered slot whose index
 * is returned to callers. The constructor only creates the system; system.init runs only in
 * SetSoundCard, so that call comes before playSound. playSound fills the first free slot from
 * index 1 upward, and the channel methods take that index, doing nothing or returning a default
 * when the slot's channel is null. Every checked FMOD call goes through ERRCHECK, which turns a
 * non-OK result into an exception.
 */
using System;
using FMOD;

namespace FMODInterface
{
    public class AudioPlayback
    {
        /// <summary>
        /// playSound never fills slot 0, so 51 slots give the 50 usable zones named in its error
        /// message.
        /// </summary>
        private const int MAX_ZONE_LIMIT = 51;

        /// <summary>
        /// Parallel to channel: index i of both arrays belongs to one zone, and playSound treats a
        /// slot as free when its sound entry is null.
        /// </summary>
        private Sound[] sound = new Sound[MAX_ZONE_LIMIT];
        private Channel[] channel = new Channel[MAX_ZONE_LIMIT];
        private FMOD.System system;
        /// <summary>
        /// Counts successful SetSoundCard calls; any value above zero makes later calls return
        /// early.
        /// </summary>
        private int timesCalled = 0;

        public AudioPlayback()
        {
            RESULT result;
            uint version = 0;

            result = FMOD.Factory.System_Create(ref system);     // Create the main system object.
            ERRCHECK(result);

            result = system.getVersion(ref version);
            ERRCHECK(result);
        }
        public void Dispose()
        {
            RESULT result;
            for (int i = 0; i < channel.Length; i++)
                if (channel[i] != null)
                {
                    result = channel[i].setPaused(true);
                    // A stopped or finished channel's handle is no longer valid, and it is silent
                    // already.
                    if (result != RESULT.ERR_INVALID_HANDLE)
                        ERRCHECK(result);
                }

            // Sounds are released before the system, which is closed and then released last.
            for (int i = 0; i < sound.Length; i++)
                if (sound[i] != null)
                {
                    result = sound[i].release();
                    ERRCHECK(result);
                }

            //Close and release resources
            if (system != null)
            {
                result = system.close();
                ERRCHECK(result);
                result = system.release();
                ERRCHECK(result);
            }
        }
        public int playSound(string filePath)
        {
            RESULT result;
            int channelIndex;
            // The search starts at 1, and the first null sound entry wins.
            for(channelIndex = 1; channelIndex < sound.Length; channelIndex++)
                if (sound[channelIndex] == null)
                    break;
            // Reaching the array length means slots 1 to 50 all hold a sound.
            if (channelIndex == sound.Length)
                throw new Exception("Error in audio playback: all " + (MAX_ZONE_LIMIT - 1) + " zones are in use.");

            result = system.createSound(filePath, FMOD.MODE._2D | FMOD.MODE.HARDWARE | FMOD.MODE.CREATESTREAM, ref sound[channelIndex]);
            ERRCHECK(result);
            // CHANNELINDEX.FREE lets FMOD choose the channel; false starts playback unpaused, and
            // the handle is stored under the same slot index the caller gets back.
            result = system.playSound(FMOD.CHANNELINDEX.FREE, sound[channelIndex], false, ref channel[channelIndex]);
            ERRCHECK(result);

            return channelIndex;
        }
        public string[] GetSoundCards()
        {
            int numOfDrivers = 0;
            int maxLength = 256;
            // One builder is reused for every driver; ToString copies the current name before the
            // next call overwrites it.
            System.Text.StringBuilder driverNameRetriever = new System.Text.StringBuilder(maxLength);
            GUID soundCardID = new GUID();
            RESULT result = system.getNumDrivers(ref numOfDrivers);
            ERRCHECK(result);

            // Array positions match driver indices, which is the value SetSoundCard expects as
            // reference.
            string[] soundCards = new string[numOfDrivers];

            for (int i = 0; i < numOfDrivers; i++)
            {
                result = system.getDriverInfo(i, driverNameRetriever, driverNameRetriever.Capacity, ref soundCardID);
                ERRCHECK(result);
                soundCards[i] = driverNameRetriever.ToString();
            }

            return soundCards;
        }

        public void SetSoundCard(int reference)
        {
            // Only the first call that succeeds takes effect. Later calls are ignored, even with a
            // different driver.
            if (timesCalled > 0)
                return;

            RESULT result = system.setDriver(reference);
            ERRCHECK(result);

            // The driver is set before init, and init is asked for 32 channels.
            result = system.init(32, INITFLAG.NORMAL, IntPtr.Zero);
            ERRCHECK(result);
            // Counted only after both calls succeed, so a failed attempt can be tried again.
            timesCalled++;

        }

        /// <summary>
        /// channelNumber is used as an array index directly, so a value outside 0 to 50 throws
        /// IndexOutOfRangeException.
        /// </summary>
        public void SetVolume(float volume, int channelNumber)
        {
            if (channel[channelNumber] != null)
            {
                RESULT result = channel[channelNumber].setVolume(volume);
                ERRCHECK(result);
            }  
        }
        public void SetBalance(float balance, int channelNumber)
        {
            if (channel[channelNumber] != null)
            {
                RESULT result = channel[channelNumber].setPan(balance);
                ERRCHECK(result);
            }
        }

        /// <summary>
        /// An empty slot returns 0, the same value as a centred pan.
        /// </summary>
        public float GetBalance(int channelNumber)
        {
            float pan = 0;
            if (channel[channelNumber] != null)
            {
                RESULT result = channel[channelNumber].getPan(ref pan);
                ERRCHECK(result);
            }
            return pan;
        }

        /// <summary>
        /// An empty slot returns 0, the same value as a silent channel.
        /// </summary>
        public float GetVolume(int channelNumber)
        {
            float volume = 0;
            if (channel[channelNumber] != null)
            {
                RESULT result = channel[channelNumber].getVolume(ref volume);
                ERRCHECK(result);
            }
            return volume;
        }
        public bool isPaused(int channelNumber)
        {
            RESULT result;
            bool paused = false;
            if (channel[channelNumber] != null)
            {
                result = channel[channelNumber].getPaused(ref paused);
                ERRCHECK(result);
            }
            return paused;
        }
        /// <summary>
        /// Besides pausing, this frees the slot: the channel entry is cleared and the sound
        /// released, so Resume has nothing to act on and playSound may reuse the index.
        /// </summary>
        public void Pause(int channelNumber)
        {
            if (channel[channelNumber] != null)
            {
                RESULT result = channel[channelNumber].setPaused(true);
                ERRCHECK(result);
                channel[channelNumber] = null;
                if (sound[channelNumber] != null)
                {
                    sound[channelNumber].release();
                    sound[channelNumber] = null;
                }
            }   
        }

        /// <summary>
        /// Stop keeps both entries, so the slot stays taken for playSound until Pause frees it.
        /// </summary>
        public void Stop(int channelNumber)
        {
            if (channel[channelNumber] != null)
            {
                RESULT result = channel[channelNumber].stop();
                ERRCHECK(result);
            }
        }
        /// <summary>
        /// After Pause the channel entry is null, so this call does nothing for that slot.
        /// </summary>
        public void Resume(int channelNumber)
        {
            if (channel[channelNumber] != null)
            {
                RESULT result = channel[channelNumber].setPaused(false);
                ERRCHECK(result);
            }   
        }
        /// <summary>
        /// This method throws an exception if the value of FMOD result is not OK.
        /// </summary>
        /// <param name="result">FMOD.RESULT enumerator.</param>
        private void ERRCHECK(RESULT result)
        {
            // The message pairs the enum name with the text FMOD.Error.String gives for it.
            if (result != RESULT.OK)
            {
                throw new Exception("Error in audio playback: " + result + " - " + FMOD.Error.String(result));
            }
        }
    }
}
