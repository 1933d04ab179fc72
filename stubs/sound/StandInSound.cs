// Stand-in sound system: the devices of this machine's stand-in sound card, read from
// $ZENVITOR_SOUND/devices.txt (see that file), and the default playback device, kept in
// $ZENVITOR_SOUND/default-playback.txt, and its CD drives and burners. Every sound stand-in reads
// it, so all agree.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;

namespace StandInSound
{
    public class Channel
    {
        public string Name;
        public string Type;
    }

    public class Device
    {
        public string Name;
        public string DeviceName;
        public int DefaultChannel;
        public List<Channel> Channels = new List<Channel>();
        /// <summary>The WAV file a recording device captures.</summary>
        public string CaptureFile;
        /// <summary>A CD drive's disc (a folder of WAV tracks) or a burner's (a folder burning fills).</summary>
        public string Disc;
        public string FullName { get { return Name + " (" + DeviceName + ")"; } }
    }

    public static class SoundSystem
    {
        public static string Folder
        {
            get { return Environment.GetEnvironmentVariable("ZENVITOR_SOUND") ?? "."; }
        }

        static string[][] Lines()
        {
            string file = Path.Combine(Folder, "devices.txt");
            if (!File.Exists(file)) return new string[0][];
            return File.ReadAllLines(file).Where(l => l.Trim() != "" && !l.StartsWith("#")).Select(l => l.Split('|')).ToArray();
        }

        public static List<Device> Playback
        {
            get { return Lines().Where(f => f[0] == "playback").Select(f => new Device { Name = f[1], DeviceName = f[2] }).ToList(); }
        }

        public static List<Device> Recording
        {
            get
            {
                return Lines().Where(f => f[0] == "recording").Select(f => new Device
                {
                    Name = f[1],
                    DeviceName = f[2],
                    DefaultChannel = int.Parse(f[3]),
                    Channels = f[4].Split(',').Select(c => new Channel { Name = c.Split(':')[0], Type = c.Split(':')[1] }).ToList(),
                    CaptureFile = Path.Combine(Folder, f[5])
                }).ToList();
            }
        }

        /// <summary>The CD drives (kind "cd-drive") or burners ("cd-burner").</summary>
        public static List<Device> Cd(string kind)
        {
            return Lines().Where(f => f[0] == kind).Select(f => new Device { Name = f[1], Disc = Path.Combine(Folder, f[2]) }).ToList();
        }

        static int Setting(string key)
        {
            var line = Lines().FirstOrDefault(f => f[0] == key);
            return line == null ? 0 : int.Parse(line[1]);
        }

        public static int DefaultPlayback
        {
            get
            {
                string state = Path.Combine(Folder, "default-playback.txt");
                return File.Exists(state) ? int.Parse(File.ReadAllText(state).Trim()) : Setting("default-playback");
            }
        }

        public static int DefaultCapture
        {
            get { return Setting("default-capture"); }
        }
    }
}
