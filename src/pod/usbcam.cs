using System;
using System.Collections.Generic;
using System.Linq;
using DirectShowLib;

namespace pod
{
    /// <summary>
    /// The capture card's video, decoded as codec does: FFmpeg's dshow input with video=name on
    /// Windows, v4l2 with the device's path (asked for as MJPEG) elsewhere.
    /// </summary>
    public class usbcam : codec
    {
        public string device;

        public void Start(SDLHelper sdlVideo)
        {
            if (Environment.OSVersion.Platform == PlatformID.Win32NT)
                Play("video=" + device, "dshow", null, sdlVideo);
            else
                Play(DsDevice.GetDevicesOfCat(FilterCategory.VideoInputDevice).First(d => d.Name == device).DevicePath, "v4l2",
                     new Dictionary<string, string> { { "input_format", "mjpeg" } }, sdlVideo);
        }
    }
}
