using System;
using System.IO;
using FMODInterface;
using Xunit;

public class AudioPlaybackTests
{
    private static string WaveFile()
    {
        string path = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".wav");
        File.WriteAllBytes(path, new byte[] { (byte)'R', (byte)'I', (byte)'F', (byte)'F', 36, 0, 0, 0, (byte)'W', (byte)'A', (byte)'V', (byte)'E' });
        return path;
    }

    [Fact]
    public void PlaysFilesInZonesWithTheirOwnVolumeBalanceAndPause()
    {
        AudioPlayback player = AudioPlaybackInstanceCreator.CreateInstance();
        player.SetSoundCard(0);

        string first = WaveFile(), second = WaveFile();
        Assert.Equal(1, player.playSound(first));
        Assert.Equal(2, player.playSound(second));
        Assert.Equal(1.0f, player.GetVolume(1));
        player.SetVolume(0.25f, 1);
        player.SetBalance(-0.5f, 2);
        Assert.Equal(0.25f, player.GetVolume(1));
        Assert.Equal(1.0f, player.GetVolume(2));
        Assert.Equal(-0.5f, player.GetBalance(2));
        Assert.Equal(0f, player.GetBalance(1));

        // Pause frees the zone: it reads as empty and the next file takes it.
        player.Pause(1);
        Assert.False(player.isPaused(1));
        Assert.Equal(0f, player.GetVolume(1));
        Assert.Equal(1, player.playSound(first));

        AudioPlaybackInstanceCreator.DisposeInstance();
        AudioPlayback next = AudioPlaybackInstanceCreator.CreateInstance();
        Assert.NotSame(player, next);

        // Stop ends the channel but keeps the zone, so the next file goes to zone 2.
        next.SetSoundCard(0);
        Assert.Equal(1, next.playSound(first));
        next.Stop(1);
        Assert.Equal(2, next.playSound(second));
        Exception ended = Assert.Throws<Exception>(() => next.GetVolume(1));
        Assert.Contains("ERR_INVALID_HANDLE", ended.Message);
        // The stopped channel's stale handle does not keep Dispose from releasing the rest.
        AudioPlaybackInstanceCreator.DisposeInstance();
    }

    [Fact]
    public void MissingFilesAnUnchosenCardAndFullZonesAreErrors()
    {
        AudioPlayback player = new AudioPlayback();
        Exception early = Assert.Throws<Exception>(() => player.playSound(WaveFile()));
        Assert.Contains("ERR_UNINITIALIZED", early.Message);

        // A card that is not listed fails, and a second choice still takes effect.
        Exception noCard = Assert.Throws<Exception>(() => player.SetSoundCard(1));
        Assert.Contains("ERR_INVALID_PARAM", noCard.Message);
        player.SetSoundCard(0);
        string missing = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".wav");
        Exception notFound = Assert.Throws<Exception>(() => player.playSound(missing));
        Assert.Equal("Error in audio playback: ERR_FILE_NOTFOUND - File not found.", notFound.Message);

        // The failed zone stays free.
        string file = WaveFile();
        Assert.Equal(1, player.playSound(file));
        for (int zone = 2; zone <= 50; zone++)
            Assert.Equal(zone, player.playSound(file));
        Exception full = Assert.Throws<Exception>(() => player.playSound(file));
        Assert.StartsWith("Error in audio playback: ", full.Message);
        player.Dispose();
    }
}
