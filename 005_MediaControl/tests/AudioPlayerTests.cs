/*
 * Checks AudioPlayer on silent WAV files written to the temp folder: opening, play and pause, the
 * end of a file with and without Repeat, seeking, stop and close, volume, time formatting and the
 * PositionChanged event. xUnit builds a new instance, and so a new player, for each test, and
 * Dispose closes it. The waits are plain sleeps, and the Position checks expect whole seconds.
 */
using System;
using System.IO;
using System.Threading;
using System.Windows.Forms;
using MediaControl;
using Xunit;

public class AudioPlayerTests : IDisposable
{
    readonly AudioPlayer player = new AudioPlayer();

    /// <summary>
    /// Writes a 44-byte header and then seconds × 16000 zero bytes: 8000 samples a second, one
    /// channel, 16 bits, so a byte rate of 16000 and a block align of 2. For 5 seconds the data is
    /// 80000 bytes and the RIFF size is 80036.
    /// </summary>
    static string Wav(int seconds)
    {
        // The name depends only on the length, so two calls with the same seconds rewrite the same
        // file.
        string path = Path.Combine(Path.GetTempPath(), "player test " + seconds + ".wav");
        int data = 8000 * 2 * seconds;
        using (var w = new BinaryWriter(File.Create(path)))
        {
            w.Write("RIFF".ToCharArray()); w.Write(36 + data); w.Write("WAVEfmt ".ToCharArray());
            w.Write(16); w.Write((short)1); w.Write((short)1); w.Write(8000); w.Write(16000);
            w.Write((short)2); w.Write((short)16); w.Write("data".ToCharArray()); w.Write(data);
            w.Write(new byte[data]);
        }
        return path;
    }

    public void Dispose() { player.Close(); }

    [Fact]
    public void OpenReadsTheLengthAndLeavesItStopped()
    {
        player.Open(Wav(5));
        Assert.True(player.bFileIsOpen);
        Assert.Equal(5, player.Duration());
        Assert.Equal("stopped", player.Status());
        Assert.Equal(0, player.Position);
        // A file that cannot be opened leaves the player closed, so Play does not start.
        player.Open(Path.Combine(Path.GetTempPath(), "missing.wav"));
        Assert.False(player.bFileIsOpen);
    }

    [Fact]
    public void PlayRunsThePositionAndPauseHoldsIt()
    {
        player.Open(Wav(5));
        player.Play();
        Assert.Equal("playing", player.Status());
        Thread.Sleep(1100);
        // After 1.1 s of playing, Position reads 1, so it counts whole seconds.
        Assert.Equal(1, player.Position);
        player.Pause = true;
        Assert.Equal("paused", player.Status());
        Thread.Sleep(1000);
        // Position still reads 1 after a further second paused, so pausing holds the position.
        Assert.Equal(1, player.Position);
        player.Pause = false;
        Assert.Equal("playing", player.Status());
    }

    [Fact]
    public void PlayEndsAtTheEndUnlessRepeated()
    {
        player.Open(Wav(1));
        player.Play();
        // A wait of 1.3 s runs past the end of a one-second file.
        Thread.Sleep(1300);
        Assert.Equal("stopped", player.Status());
        player.Repeat = true;
        player.Play();
        // With Repeat set, the same wait finds the file playing again instead of stopped.
        Thread.Sleep(1300);
        Assert.Equal("playing", player.Status());
    }

    [Fact]
    public void SettingThePositionSeeksAndPlays()
    {
        player.Open(Wav(5));
        // Setting Position on a stopped player both seeks and starts playback.
        player.Position = 3;
        Assert.Equal("playing", player.Status());
        Assert.Equal(3, player.Position);
    }

    [Fact]
    public void StopRewindsAndCloseForgetsTheFile()
    {
        player.Open(Wav(5));
        player.Position = 2;
        player.Stop();
        Assert.Equal("stopped", player.Status());
        Assert.Equal(0, player.Position);
        player.Close();
        Assert.False(player.bFileIsOpen);
        // After Close, Status is an empty string and Volume reads 0.
        Assert.Equal("", player.Status());
        Assert.Equal(0, player.Volume);
    }

    [Fact]
    public void VolumeAndAudioOnOff()
    {
        player.Open(Wav(2));
        player.Volume = 400;
        Assert.Equal(400, player.Volume);
        // SetAudioOn brings back the earlier 400, so the level is kept across SetAudioOff.
        player.SetAudioOff();
        Assert.Equal(0, player.Volume);
        player.SetAudioOn();
        Assert.Equal(400, player.Volume);
    }

    [Fact]
    public void TimeCalculationDoesNotWrapHours()
    {
        // 3725 s is 1 h 2 min 5 s. 90000 s is 25 h, shown as 25 rather than wrapping round.
        Assert.Equal("01:02:05", player.TimeCalculation(3725));
        Assert.Equal("25:00:00", player.TimeCalculation(90000));
    }

    [Fact]
    public void TheTimerRaisesPositionChangedWhilePlaying()
    {
        int last = -1;
        player.PositionChanged += (s, e) => last = e.NewPosition;
        player.Open(Wav(5));
        player.Play();
        DateTime end = DateTime.Now.AddMilliseconds(1200);
        // DoEvents pumps Windows messages for 1.2 s so that the timer can fire. The last position
        // it reports is 1.
        while (DateTime.Now < end) { Application.DoEvents(); Thread.Sleep(20); }
        Assert.Equal(1, last);
    }
}
