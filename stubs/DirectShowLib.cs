// Stand-in for DirectShowLib, which NuGet does not serve and which needs Windows: only what
// pod.cs and usbcam call. The video capture devices are this machine's /dev/video*, named as
// video4linux names them.
using System;
using System.IO;
using System.Linq;

namespace DirectShowLib
{
    public static class FilterCategory
    {
        public static readonly Guid VideoInputDevice = new Guid("860BB310-5D01-11d0-BD3B-00A0C911CE86");
    }

    public class DsDevice
    {
        public string Name { get; private set; }
        public string DevicePath { get; private set; }

        public static DsDevice[] GetDevicesOfCat(Guid category)
        {
            if (category != FilterCategory.VideoInputDevice || !Directory.Exists("/dev")) return new DsDevice[0];
            return Directory.GetFiles("/dev", "video*").OrderBy(p => p).Select(p =>
            {
                string name = "/sys/class/video4linux/" + Path.GetFileName(p) + "/name";
                return new DsDevice { DevicePath = p, Name = File.Exists(name) ? File.ReadAllText(name).Trim() : Path.GetFileName(p) };
            }).ToArray();
        }
    }
}
