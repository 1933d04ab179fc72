// Stand-in for the AudioSoundRecorder control, part two: recording. StartFromDirectSoundDevice
// captures the chosen recording device of the stand-in sound system (the WAV file it gives, in a
// loop) at real-time pace, raising the control's events on the thread that started it. The sound
// is written as 16-bit PCM; WAV is kept, MP3, OGG, WMA and AAC are encoded by ffmpeg when the
// recording is finalised, and the size of the file written is reported then. The spectrum and
// waveform displays are a renderer: they draw nothing.
using System;
using System.Diagnostics;
using System.IO;
using System.Threading;
using StandInSound;

namespace AudioSoundRecorder
{
    public enum enumErrorCodes { errNoError = 0, errNotReady = -1, errInvalidDevice = -2, errAlreadyRecording = -3, errCannotCreateFile = -4, errEncoding = -5 }
    public enum enumPlayerStatuses { statusNotReadyYet, statusStopped, statusRecording, statusRecordingPaused }
    public enum enumRecordingModes { modeFileOnly, modeMemoryOnly, modeMemoryAndFile }
    public enum enumAnalyzerResolutions { analyzerResolutionAverage, analyzerResolutionHigh, analyzerResolutionVeryHigh, analyzerResolutionVeryVeryHigh }

    public class RecordingDurationEventArgs : EventArgs { public int nDuration; }
    public class RecordingSizeEventArgs : EventArgs { public int nDataSize; }
    public class RecordingStoppedEventArgs : EventArgs { public bool bResult; }
    public class RecordingFinalizationDoneEventArgs : EventArgs { public enumErrorCodes nResult; }

    public class WAVEFORM_ANALYZER_SETTINGS { public enumAnalyzerResolutions nResolution; }

    /// <summary>The spectrum display: a renderer, so it draws nothing here.</summary>
    public class SpectrumDisplay
    {
        public void Create(IntPtr hWnd) { }
        public void SetHwnd(IntPtr hWnd) { }
        public System.Drawing.Color ColorBackground { get; set; }
        public bool HasPeaks { get; set; }
        public void Show(bool bShow) { }
    }

    /// <summary>The waveform display: a renderer, so it keeps its settings and draws nothing.</summary>
    public class WaveformAnalyzer
    {
        WAVEFORM_ANALYZER_SETTINGS settings = new WAVEFORM_ANALYZER_SETTINGS();
        public void GetGraphicalSettings(ref WAVEFORM_ANALYZER_SETTINGS s) { s.nResolution = settings.nResolution; }
        public void SetGraphicalSettings(WAVEFORM_ANALYZER_SETTINGS s) { settings = s; }
        public void AnalyzeFullSound() { }
    }

    /// <summary>What the last session recorded, or the sound loaded for editing and exporting.</summary>
    public partial class RecordedSoundInfo
    {
        internal int duration;
        public int GetDuration() { return duration; }
        public string GetFormattedDuration(bool bShowHours, bool bShowMilliseconds) { return AudioSoundRecorder.FormatTime(duration, bShowHours, bShowMilliseconds); }
        public void FreeMemory() { duration = 0; pcm = null; }
    }

    public partial class AudioSoundRecorder
    {
        bool ready, agc, paused, stopping;
        Thread worker;
        SynchronizationContext context;

        public event EventHandler RecordingStarted, RecordingPaused, RecordingResumed, RecordingAudibleData, RecordingSilentData, RecordingFinalizationStarted;
        public event EventHandler<RecordingDurationEventArgs> RecordingDuration;
        public event EventHandler<RecordingSizeEventArgs> RecordingSize;
        public event EventHandler<RecordingStoppedEventArgs> RecordingStopped;
        public event EventHandler<RecordingFinalizationDoneEventArgs> RecordingFinalizationDone;

        public bool DiscardSilence { get; set; }
        public enumErrorCodes LastError { get; private set; }
        public enumPlayerStatuses Status { get; private set; }
        RecordedSoundInfo recordedSound;
        public RecordedSoundInfo RecordedSound { get { return recordedSound ?? (recordedSound = new RecordedSoundInfo(this)); } }
        public SpectrumDisplay DisplaySpectrum { get; } = new SpectrumDisplay();
        public WaveformAnalyzer DisplayWaveformAnalyzer { get; } = new WaveformAnalyzer();

        /// <summary>Must come before recording; the devices answer without it.</summary>
        public void InitRecordingSystem()
        {
            ready = true;
            if (Status == enumPlayerStatuses.statusNotReadyYet) Status = enumPlayerStatuses.statusStopped;
        }

        public void SetRecordingMode(enumRecordingModes mode) { }
        public void EnableAutoGainController(bool bEnable) { agc = bEnable; }

        public string GetFormattedTime(int nTime, bool bShowHours, bool bShowMilliseconds) { return FormatTime(nTime, bShowHours, bShowMilliseconds); }

        internal static string FormatTime(int ms, bool hours, bool milliseconds)
        {
            var t = TimeSpan.FromMilliseconds(ms);
            return (hours ? ((int)t.TotalHours).ToString("00") + ":" + t.Minutes.ToString("00") : ((int)t.TotalMinutes).ToString("00")) + ":" + t.Seconds.ToString("00") + (milliseconds ? "." + t.Milliseconds.ToString("000") : "");
        }

        void Raise<T>(EventHandler<T> handler, T e) where T : EventArgs
        {
            if (handler == null) return;
            if (context != null) context.Post(_ => handler(this, e), null); else handler(this, e);
        }

        void Raise(EventHandler handler)
        {
            Raise<EventArgs>(handler == null ? null : new EventHandler<EventArgs>(handler), EventArgs.Empty);
        }

        public enumErrorCodes StartFromDirectSoundDevice(short nDevice, short nChannel, string strOutputPathname)
        {
            LastError = !ready ? enumErrorCodes.errNotReady
                : Status != enumPlayerStatuses.statusStopped ? enumErrorCodes.errAlreadyRecording
                : nDevice < 0 || nDevice >= SoundSystem.Recording.Count ? enumErrorCodes.errInvalidDevice
                : enumErrorCodes.errNoError;
            if (LastError != enumErrorCodes.errNoError) return LastError;
            // Windows paths: the program may join folder and name with a backslash.
            if (Path.DirectorySeparatorChar == '/') strOutputPathname = strOutputPathname.Replace('\\', '/');
            Device device = SoundSystem.Recording[nDevice];
            byte[] capture;
            short channels, bits;
            int rate;
            try
            {
                capture = Wav.Read(device.CaptureFile, out rate, out channels, out bits);
                File.WriteAllBytes(strOutputPathname, new byte[0]);
            }
            catch (Exception)
            {
                return LastError = enumErrorCodes.errCannotCreateFile;
            }
            context = SynchronizationContext.Current;
            paused = stopping = false;
            RecordedSound.duration = 0;
            Status = enumPlayerStatuses.statusRecording;
            var format = EncodeFormatForRecording;
            short threshold = SilenceThreshold;
            bool discard = DiscardSilence;
            worker = new Thread(() => Record(capture, rate, channels, bits, strOutputPathname, format, threshold, discard)) { IsBackground = true };
            worker.Start();
            Raise(RecordingStarted);
            return enumErrorCodes.errNoError;
        }

        void Record(byte[] capture, int rate, short channels, short bits, string output, enumEncodingFormats format, short threshold, bool discard)
        {
            int bytesPerSecond = rate * channels * bits / 8, frame = channels * bits / 8, chunk = bytesPerSecond / 10 / frame * frame, position = 0;
            string pcm = output + ".pcm";
            int written = 0;
            bool? audible = null;
            using (var data = File.Create(pcm))
            {
                while (!stopping)
                {
                    Thread.Sleep(100);
                    if (paused) continue;
                    var block = new byte[chunk];
                    for (int i = 0; i < chunk; i++) block[i] = capture[(position + i) % capture.Length];
                    position = (position + chunk) % capture.Length;
                    int peak = 0;
                    for (int i = 0; i + 1 < chunk; i += 2) peak = Math.Max(peak, Math.Abs((int)BitConverter.ToInt16(block, i)));
                    if (agc && peak > 0)
                    {
                        double gain = Math.Min(4.0, 0.9 * 32767 / peak);
                        for (int i = 0; i + 1 < chunk; i += 2)
                        {
                            short sample = (short)Math.Max(short.MinValue, Math.Min(short.MaxValue, BitConverter.ToInt16(block, i) * gain));
                            block[i] = (byte)sample; block[i + 1] = (byte)(sample >> 8);
                        }
                    }
                    bool loud = peak * 100 > threshold * 32767;
                    if (audible != loud) Raise(loud ? RecordingAudibleData : RecordingSilentData);
                    audible = loud;
                    if (loud || !discard)
                    {
                        data.Write(block, 0, chunk);
                        written += chunk;
                    }
                    RecordedSound.duration = (int)((long)written * 1000 / bytesPerSecond);
                    Raise(RecordingDuration, new RecordingDurationEventArgs { nDuration = RecordedSound.duration });
                    Raise(RecordingSize, new RecordingSizeEventArgs { nDataSize = written + 44 });
                }
            }
            Status = enumPlayerStatuses.statusStopped;
            Raise(RecordingStopped, new RecordingStoppedEventArgs { bResult = true });
            Raise(RecordingFinalizationStarted);
            LastError = Finalise(pcm, output, rate, channels, bits, format);
            if (LastError == enumErrorCodes.errNoError) Raise(RecordingSize, new RecordingSizeEventArgs { nDataSize = (int)new FileInfo(output).Length });
            Raise(RecordingFinalizationDone, new RecordingFinalizationDoneEventArgs { nResult = LastError });
        }

        static enumErrorCodes Finalise(string pcm, string output, int rate, short channels, short bits, enumEncodingFormats format)
        {
            byte[] data = File.ReadAllBytes(pcm);
            File.Delete(pcm);
            string wav = format == enumEncodingFormats.WAV ? output : output + ".wav";
            Wav.Write(wav, data, rate, channels, bits);
            if (format == enumEncodingFormats.WAV) return enumErrorCodes.errNoError;
            return Encode(wav, output, format) ? enumErrorCodes.errNoError : enumErrorCodes.errEncoding;
        }

        /// <summary>Encodes a WAV file into the format with ffmpeg, and deletes the WAV.</summary>
        internal static bool Encode(string wav, string output, enumEncodingFormats format)
        {
            string[] codecs = { "pcm_s16le", "libmp3lame", "libvorbis", "wmav2", "aac" };
            string container = format == enumEncodingFormats.Aac ? "adts" : format == enumEncodingFormats.Wma ? "asf" : format == enumEncodingFormats.Ogg ? "ogg" : format == enumEncodingFormats.Mp3 ? "mp3" : "wav";
            var start = new ProcessStartInfo("ffmpeg", "-y -loglevel error -i \"" + wav + "\" -c:a " + codecs[(int)format] + " -f " + container + " \"" + output + "\"") { UseShellExecute = false };
            try
            {
                using (var ffmpeg = Process.Start(start))
                {
                    ffmpeg.WaitForExit();
                    return ffmpeg.ExitCode == 0;
                }
            }
            catch (Exception)
            {
                return false;
            }
            finally
            {
                if (wav != output) File.Delete(wav);
            }
        }

        public void Pause()
        {
            if (Status != enumPlayerStatuses.statusRecording) return;
            paused = true;
            Status = enumPlayerStatuses.statusRecordingPaused;
            Raise(RecordingPaused);
        }

        public void Resume()
        {
            if (Status != enumPlayerStatuses.statusRecordingPaused) return;
            paused = false;
            Status = enumPlayerStatuses.statusRecording;
            Raise(RecordingResumed);
        }

        public void Stop()
        {
            stopping = true;
        }
    }

    /// <summary>Reads and writes PCM WAV files.</summary>
    internal static class Wav
    {
        public static byte[] Read(string path, out int rate, out short channels, out short bits)
        {
            using (var r = new BinaryReader(File.OpenRead(path)))
            {
                r.ReadBytes(12);
                rate = 0; channels = 0; bits = 0;
                while (true)
                {
                    string id = new string(r.ReadChars(4));
                    int size = r.ReadInt32();
                    if (id == "fmt ")
                    {
                        r.ReadInt16(); channels = r.ReadInt16(); rate = r.ReadInt32(); r.ReadInt32(); r.ReadInt16(); bits = r.ReadInt16();
                        r.ReadBytes(size - 16);
                    }
                    else if (id == "data") return r.ReadBytes(size);
                    else r.ReadBytes(size);
                }
            }
        }

        public static void Write(string path, byte[] data, int rate, short channels, short bits)
        {
            using (var w = new BinaryWriter(File.Create(path)))
            {
                w.Write("RIFF".ToCharArray()); w.Write(36 + data.Length); w.Write("WAVEfmt ".ToCharArray()); w.Write(16);
                w.Write((short)1); w.Write(channels); w.Write(rate); w.Write(rate * channels * bits / 8);
                w.Write((short)(channels * bits / 8)); w.Write(bits); w.Write("data".ToCharArray()); w.Write(data.Length);
                w.Write(data);
            }
        }
    }
}
