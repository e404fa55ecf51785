// Stand-in for SharpDX.DirectInput, which NuGet does not serve and which needs Windows: only what
// pod.cs calls. The joysticks are this machine's /dev/input/js*, or the files that the variable
// POD_JOYSTICK names (separated by ':'), which stand in for a device: they hold the kernel's
// 8-byte joystick events (time u32, value s16, type u8: 1 button, 2 axis, | 0x80 initial;
// number u8), and events appended later are read as they come.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Threading;

namespace SharpDX.DirectInput
{
    public enum DeviceType { Device = 17, Mouse, Keyboard, Joystick, Gamepad, Driving, Flight, FirstPerson, ControlDevice, ScreenPointer, Remote, Supplemental }

    public class DeviceInstance
    {
        public Guid InstanceGuid { get; internal set; }
        public DeviceType Type { get; internal set; }
        internal string Path;
    }

    public class DirectInput
    {
        internal readonly List<DeviceInstance> devices = new List<DeviceInstance>();

        public IList<DeviceInstance> GetDevices()
        {
            string named = Environment.GetEnvironmentVariable("POD_JOYSTICK");
            IEnumerable<string> paths = !string.IsNullOrEmpty(named) ? named.Split(':')
                : Directory.Exists("/dev/input") ? Directory.GetFiles("/dev/input", "js*").OrderBy(p => p) : Enumerable.Empty<string>();
            devices.Clear();
            foreach (string p in paths.Where(File.Exists))
                devices.Add(new DeviceInstance { Path = p, Type = DeviceType.Joystick, InstanceGuid = Guid.NewGuid() });
            return devices;
        }
    }

    public class JoystickState
    {
        public int X { get; set; }
        public int Y { get; set; }
        public int Z { get; set; }
        public bool[] Buttons { get; } = new bool[128];
        public int[] PointOfViewControllers { get; } = { -1, -1, -1, -1 };
    }

    public class Joystick
    {
        const int Centre = 32767;
        const byte AbsHat0X = 0x10, AbsHat0Y = 0x11;
        readonly string path;
        readonly int[] axes = new int[64];
        readonly bool[] buttons = new bool[128];
        byte[] axisMap;
        FileStream stream;

        public Joystick(DirectInput directInput, Guid instance)
        {
            path = directInput.devices.First(d => d.InstanceGuid == instance).Path;
        }

        [DllImport("libc", SetLastError = true)]
        static extern int ioctl(IntPtr fd, uint request, byte[] data);

        /// <summary>Opens the device and reads its events on a thread of its own from then on.</summary>
        public void Acquire()
        {
            stream = new FileStream(path, FileMode.Open, FileAccess.Read, FileShare.ReadWrite);
            // JSIOCGAXMAP tells which axis is which; a plain file answers no, and then the axes
            // go X, Y, Z, ..., with the hat on axes 6 and 7.
            axisMap = new byte[64];
            if (ioctl(stream.SafeFileHandle.DangerousGetHandle(), 0x80406a32, axisMap) < 0)
                for (int i = 0; i < 64; i++) axisMap[i] = (byte)(i == 6 ? AbsHat0X : i == 7 ? AbsHat0Y : i);
            new Thread(Read) { IsBackground = true }.Start();
        }

        void Read()
        {
            var e = new byte[8];
            int got = 0;
            while (true)
            {
                int n = stream.Read(e, got, 8 - got);
                if (n == 0) { Thread.Sleep(10); continue; }
                if ((got += n) < 8) continue;
                got = 0;
                short value = BitConverter.ToInt16(e, 4);
                int number = e[7];
                lock (axes)
                {
                    if ((e[6] & 0x7F) == 1 && number < buttons.Length) buttons[number] = value != 0;
                    else if ((e[6] & 0x7F) == 2 && number < axes.Length) axes[axisMap[number]] = value;
                }
            }
        }

        public JoystickState GetCurrentState()
        {
            var s = new JoystickState();
            lock (axes)
            {
                s.X = axes[0] + Centre;
                s.Y = axes[1] + Centre;
                s.Z = axes[2] + Centre;
                Array.Copy(buttons, s.Buttons, buttons.Length);
                s.PointOfViewControllers[0] = Pov(axes[AbsHat0X], axes[AbsHat0Y]);
            }
            return s;
        }

        /// <summary>The hat as DirectInput gives it: hundredths of a degree clockwise from up, -1 centred.</summary>
        public static int Pov(int x, int y)
        {
            if (x == 0 && y == 0) return -1;
            return ((int)Math.Round(Math.Atan2(x, -y) * 18000 / Math.PI) + 36000) % 36000;
        }
    }
}
