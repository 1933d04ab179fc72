// Stand-in for the AudioSoundRecorder control, a commercial Windows recording engine: the members,
// enums and designer properties that EvneTia and the main program use. Its devices are those of
// the stand-in sound system (stubs/sound): input devices are its recording devices, output devices
// and mixers its playback devices. The control paints nothing over its form.
using System;
using System.Linq;
using System.Windows.Forms;
using StandInSound;

namespace AudioSoundRecorder
{
    public enum enumInputChannelTypes
    {
        INPUT_CHANNEL_TYPE_UNDEF, INPUT_CHANNEL_TYPE_DIGITAL_INTERFACE, INPUT_CHANNEL_TYPE_LINEIN, INPUT_CHANNEL_TYPE_MIC,
        INPUT_CHANNEL_TYPE_MIDI_SYNTH, INPUT_CHANNEL_TYPE_ANALOG_AUDIO_CD, INPUT_CHANNEL_TYPE_PHONE, INPUT_CHANNEL_TYPE_PC_SPEAKER,
        INPUT_CHANNEL_TYPE_WAVEMIX, INPUT_CHANNEL_TYPE_AUX, INPUT_CHANNEL_TYPE_ANALOG
    }

    // The designers of EvneTia and of the main program name the same values differently.
    public enum enumEncodingFormats { WAV = 0, Mp3 = 1, Ogg = 2, Wma = 3, Aac = 4, Encode_Wav = 0, Encode_Mp3 = 1, Encode_Ogg = 2, Encode_Wma = 3, Encode_Aac = 4 }
    public enum enumAacEncodeModes { SampleRateEncoding = 0, aacEncodeModeVBR = 0, Radio = 0 }
    public enum enumMp3EncodeModes { SampleRateEncoding = 0, Constrained_Bit_Rate = 1, mp3EncodeModeCBR = 1 }
    public enum enumMp3EncodePresets { No_Preset = 0, mp3EncodePresetCustomCBR = 0, Extreme = 1 }
    public enum enumOggEncodeModes { QualityBased = 0, Quality = 0, oggEncodeModeVBR = 0 }
    public enum enumWmaEncodeModes { VBR = 0, wmaEncodeModeVBR = 0 }

    public partial class AudioSoundRecorder : Control
    {
        public AudioSoundRecorder()
        {
            Visible = false;
        }

        public string EncodeAacCustomString { get; set; }
        public enumAacEncodeModes EncodeAacMode { get; set; }
        public float EncodeAacQuality { get; set; }
        public bool EncodeAacWrapInMP4 { get; set; }
        public enumEncodingFormats EncodeFormatForCdRipping { get; set; }
        public enumEncodingFormats EncodeFormatForExporting { get; set; }
        public enumEncodingFormats EncodeFormatForRecording { get; set; }
        public short EncodeMp3ABR { get; set; }
        public short EncodeMp3CBR { get; set; }
        public string EncodeMp3CustomString { get; set; }
        public bool EncodeMp3Downmix { get; set; }
        public enumMp3EncodeModes EncodeMp3Mode { get; set; }
        public enumMp3EncodePresets EncodeMp3Presets { get; set; }
        public short EncodeOggBitrate { get; set; }
        public string EncodeOggCustomString { get; set; }
        public bool EncodeOggDownmix { get; set; }
        public enumOggEncodeModes EncodeOggMode { get; set; }
        public float EncodeOggQuality { get; set; }
        public short EncodeOggResampleFreq { get; set; }
        public int EncodeWmaCBR { get; set; }
        public enumWmaEncodeModes EncodeWmaMode { get; set; }
        public int EncodeWmaVBRQuality { get; set; }
        public short SilenceThreshold { get; set; }

        public short GetInputDevicesCount() { return (short)SoundSystem.Recording.Count; }
        public string GetInputDeviceDesc(short nDevice) { return SoundSystem.Recording[nDevice].FullName; }
        public short GetInputDeviceChannelsCount(short nDevice) { return (short)SoundSystem.Recording[nDevice].Channels.Count; }
        public string GetInputDeviceChannelDesc(short nDevice, short nChannel) { return SoundSystem.Recording[nDevice].Channels[nChannel].Name; }
        public short GetInputDeviceChannelDefault(short nDevice) { return (short)SoundSystem.Recording[nDevice].DefaultChannel; }

        public enumInputChannelTypes GetInputDeviceChannelType(short nDevice, short nChannel)
        {
            return (enumInputChannelTypes)Enum.Parse(typeof(enumInputChannelTypes), "INPUT_CHANNEL_TYPE_" + SoundSystem.Recording[nDevice].Channels[nChannel].Type);
        }

        public short GetOutputDevicesCount() { return (short)SoundSystem.Playback.Count; }
        public string GetOutputDeviceDesc(short nDevice) { return SoundSystem.Playback[nDevice].FullName; }
        public short GetMixersCount() { return GetOutputDevicesCount(); }
        public string GetMixerDesc(short nMixer) { return GetOutputDeviceDesc(nMixer); }
        public void SetMixerMasterVolume(short nMixer, short nVolume) { }
    }
}
