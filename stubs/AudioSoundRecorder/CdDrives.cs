// Stand-in for the AudioSoundRecorder control, part four: CD drives and burners, which are devices
// of the stand-in sound system (stubs/sound). A drive's disc is a folder of WAV tracks, ripped in
// EncodeFormatForCdRipping's format; a burner's disc is a folder that burning fills with CD audio
// tracks (44.1 kHz, 16-bit, stereo WAV).
using System.IO;
using System.Linq;
using StandInSound;

namespace AudioSoundRecorder
{
    public partial class AudioSoundRecorder
    {
        static string[] Tracks(short nDrive)
        {
            string disc = SoundSystem.Cd("cd-drive")[nDrive].Disc;
            return Directory.Exists(disc) ? Directory.GetFiles(disc, "*.wav").OrderBy(f => f).ToArray() : new string[0];
        }

        public short GetCdDrivesCount() { return (short)SoundSystem.Cd("cd-drive").Count; }
        public string GetCdDriveDesc(short nDrive) { return SoundSystem.Cd("cd-drive")[nDrive].Name; }

        /// <summary>The tracks on the drive's disc; 0 when there is no disc.</summary>
        public short GetCdTracksCount(short nDrive) { return (short)Tracks(nDrive).Length; }

        /// <summary>The track's length in milliseconds (tracks count from 1).</summary>
        public int GetCdTrackDuration(short nDrive, short nTrack)
        {
            int rate; short channels, bits;
            return (int)(Wav.Read(Tracks(nDrive)[nTrack - 1], out rate, out channels, out bits).LongLength * 1000 / (rate * channels * bits / 8));
        }

        public enumErrorCodes RipCdTrack(short nDrive, short nTrack, string strOutputPathname)
        {
            if (nTrack < 1 || nTrack > GetCdTracksCount(nDrive)) return enumErrorCodes.errInvalidDevice;
            var sound = new RecordedSoundInfo(this);
            enumErrorCodes result = sound.LoadSound(Tracks(nDrive)[nTrack - 1]);
            return result != enumErrorCodes.errNoError ? result : sound.Export(0, -1, strOutputPathname, EncodeFormatForCdRipping);
        }

        public short GetCdBurnersCount() { return (short)SoundSystem.Cd("cd-burner").Count; }
        public string GetCdBurnerDesc(short nBurner) { return SoundSystem.Cd("cd-burner")[nBurner].Name; }

        /// <summary>Burns the files, in order, as the audio tracks of a new disc.</summary>
        public enumErrorCodes BurnAudioCd(short nBurner, string[] files)
        {
            string disc = SoundSystem.Cd("cd-burner")[nBurner].Disc;
            Directory.CreateDirectory(disc);
            foreach (string old in Directory.GetFiles(disc)) File.Delete(old);
            var sound = new RecordedSoundInfo(this);
            for (int i = 0; i < files.Length; i++)
            {
                enumErrorCodes result = sound.LoadSound(files[i]);
                if (result == enumErrorCodes.errNoError) result = sound.Export(0, -1, Path.Combine(disc, "Track" + (i + 1).ToString("00") + ".wav"), enumEncodingFormats.WAV);
                if (result != enumErrorCodes.errNoError) return result;
            }
            return enumErrorCodes.errNoError;
        }
    }
}
