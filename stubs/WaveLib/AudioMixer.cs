// Stand-in for WaveLib.AudioMixer, Windows XP's mixer API, which EvneTia uses on XP only: the
// members it calls, answering from the stand-in sound system (stubs/sound).
using System.Collections.Generic;
using System.Linq;
using StandInSound;

namespace WaveLib.AudioMixer
{
    public enum MixerType { Recording, Playback }

    public enum MIXERLINE_COMPONENTTYPE { SRC_MICROPHONE }

    public class MixerDetail
    {
        readonly string name;
        internal MixerDetail(string name) { this.name = name; }
        public override string ToString() { return name; }
    }

    public class Mixer
    {
        readonly List<Device> devices;
        readonly int defaultIndex;

        public Mixer(MixerType type)
        {
            devices = type == MixerType.Playback ? SoundSystem.Playback : SoundSystem.Recording;
            defaultIndex = type == MixerType.Playback ? SoundSystem.DefaultPlayback : SoundSystem.DefaultCapture;
            Devices = devices.Select(d => new MixerDetail(d.FullName)).ToList();
            Lines = new MixerLines(devices.Count > 0 ? devices[defaultIndex] : null);
        }

        public List<MixerDetail> Devices { get; }
        public int DeviceIdDefault { get { return defaultIndex; } }
        public MixerDetail DeviceDetail { get { return Devices[defaultIndex]; } }
        public MixerLines Lines { get; }
    }

    public class MixerLines
    {
        readonly Device device;
        internal MixerLines(Device device) { this.device = device; }

        /// <summary>The default device's first microphone channel, or Nothing.</summary>
        public MixerLine GetMixerFirstLineByComponentType(MIXERLINE_COMPONENTTYPE type)
        {
            int source = device == null ? -1 : device.Channels.FindIndex(c => c.Type == "MIC");
            return source < 0 ? null : new MixerLine { Name = device.Channels[source].Name, Source = source };
        }
    }

    public class MixerLine
    {
        public string Name { get; internal set; }
        public int Source { get; internal set; }
        /// <summary>
        /// In this stub Connected is always true, VolumeMax is fixed at 65535, and setting Volume
        /// or Selected only stores the value, whereas the Windows mixer reports these from the line
        /// and changes the device.
        /// </summary>
        public bool Connected { get { return true; } }
        public int VolumeMax { get { return 65535; } }
        public int Volume { get; set; }
        public bool Selected { get; set; }
    }
}
