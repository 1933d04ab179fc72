// Stand-in for the AudioSoundRecorder control, part three: a sound loaded from a file (decoded by
// ffmpeg to 16-bit 44.1 kHz stereo PCM in memory), cut, and exported to a file in the format of
// EncodeFormatForExporting.
using System;
using System.Diagnostics;
using System.IO;

namespace AudioSoundRecorder
{
    public partial class RecordedSoundInfo
    {
        const int Rate = 44100, BytesPerFrame = 4;
        readonly AudioSoundRecorder owner;
        internal byte[] pcm;
        int bitrate;

        internal RecordedSoundInfo(AudioSoundRecorder owner) { this.owner = owner; }

        static string Run(string program, string arguments, Stream output)
        {
            var start = new ProcessStartInfo(program, arguments) { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
            using (var process = Process.Start(start))
            {
                process.BeginErrorReadLine();
                string text = "";
                if (output != null) process.StandardOutput.BaseStream.CopyTo(output); else text = process.StandardOutput.ReadToEnd();
                process.WaitForExit();
                return process.ExitCode == 0 ? text : null;
            }
        }

        /// <summary>Loads (decodes) an audio file; its duration and bitrate become this sound's.</summary>
        public enumErrorCodes LoadSound(string strPathname)
        {
            if (Path.DirectorySeparatorChar == '/') strPathname = strPathname.Replace('\\', '/');
            var data = new MemoryStream();
            if (!File.Exists(strPathname) || Run("ffmpeg", "-v error -i \"" + strPathname + "\" -f s16le -ac 2 -ar 44100 -", data) == null || data.Length == 0)
                return enumErrorCodes.errCannotCreateFile;
            pcm = data.ToArray();
            duration = Milliseconds(pcm.Length);
            int.TryParse((Run("ffprobe", "-v error -show_entries format=bit_rate -of csv=p=0 \"" + strPathname + "\"", null) ?? "").Trim(), out bitrate);
            return enumErrorCodes.errNoError;
        }

        /// <summary>The loaded file's bitrate in kbit/s.</summary>
        public int GetBitrate() { return bitrate / 1000; }

        static int Milliseconds(int bytes) { return (int)((long)bytes / BytesPerFrame * 1000 / Rate); }

        static int Offset(int ms, int length) { return (int)Math.Max(0, Math.Min(length, (long)ms * Rate / 1000 * BytesPerFrame)); }

        /// <summary>Cuts the range out of the loaded sound.</summary>
        public enumErrorCodes RemoveRange(int nStartPosition, int nEndPosition)
        {
            if (pcm == null) return enumErrorCodes.errNotReady;
            int start = Offset(nStartPosition, pcm.Length), end = Offset(nEndPosition, pcm.Length);
            var rest = new byte[pcm.Length - (end - start)];
            Buffer.BlockCopy(pcm, 0, rest, 0, start);
            Buffer.BlockCopy(pcm, end, rest, start, pcm.Length - end);
            pcm = rest;
            duration = Milliseconds(pcm.Length);
            return enumErrorCodes.errNoError;
        }

        /// <summary>Writes the range (-1 as end: to the end) in EncodeFormatForExporting's format.</summary>
        public enumErrorCodes ExportToFile(int nStartPosition, int nEndPosition, string strPathname)
        {
            return Export(nStartPosition, nEndPosition, strPathname, owner.EncodeFormatForExporting);
        }

        internal enumErrorCodes Export(int startMs, int endMs, string path, enumEncodingFormats format)
        {
            if (pcm == null) return enumErrorCodes.errNotReady;
            if (Path.DirectorySeparatorChar == '/') path = path.Replace('\\', '/');
            int start = Offset(startMs, pcm.Length), end = endMs < 0 ? pcm.Length : Offset(endMs, pcm.Length);
            var slice = new byte[Math.Max(0, end - start)];
            Buffer.BlockCopy(pcm, start, slice, 0, slice.Length);
            string wav = format == enumEncodingFormats.WAV ? path : path + ".wav";
            try
            {
                Wav.Write(wav, slice, Rate, 2, 16);
            }
            catch (Exception)
            {
                return enumErrorCodes.errCannotCreateFile;
            }
            if (format == enumEncodingFormats.WAV) return enumErrorCodes.errNoError;
            return AudioSoundRecorder.Encode(wav, path, format) ? enumErrorCodes.errNoError : enumErrorCodes.errEncoding;
        }
    }
}
