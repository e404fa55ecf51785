/*
 * Tests pod's video display with a live test pattern from ffmpeg, sent either straight over UDP as
 * MPEG-TS or piped through a stub device, and checks opening the USB source with no capture
 * device. Each test builds a Ui, picks the video tab and fills in the source fields. Plays then
 * clicks the open button, starts the shell pipeline and samples the on-screen picture on a grid.
 * After the picture appears it resizes the form, waits for the sample to change, then closes the
 * video and checks that the codec has stopped.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.Linq;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace pod.Tests
{
    /// <summary>Video jobs: a stream made by ffmpeg here, decoded and shown through pod's codec.</summary>
    public class VideoTests
    {
        /// <summary>Runs a shell command line in the background, killed when the test ends.</summary>
        internal static Process Shell(string command)
        {
            // Bash runs the whole line, so a pipeline such as ffmpeg into the stub device can be
            // started from one string.
            return Process.Start(new ProcessStartInfo("bash", "-c \"" + command + "\"") { UseShellExecute = false, RedirectStandardError = true });
        }

        /// <summary>
        /// -re sends frames at real time, testsrc is a moving pattern, and -g 10 puts a keyframe
        /// every 10 frames (0.4 s at 25 fps), so decoding can start soon after joining.
        /// </summary>
        const string TestSource = "ffmpeg -loglevel error -re -f lavfi -i testsrc=size=320x240:rate=25 -t 8 -c:v libx264 -preset ultrafast -tune zerolatency -g 10";

        /// <summary>The colours on a grid over the video area as the screen shows it.</summary>
        static string Screen(Control video)
        {
            using (var b = new Bitmap(video.Width, video.Height))
            {
                using (var g = Graphics.FromImage(b)) g.CopyFromScreen(video.PointToScreen(Point.Empty), Point.Empty, video.Size);
                // A 10 by 10 grid: for i = 23 the sample is at column 3, row 2, so x = Width*3/10
                // and y = Height*2/10.
                return string.Join(",", Enumerable.Range(0, 100).Select(i => b.GetPixel(b.Width * (i % 10) / 10, b.Height * (i / 10) / 10).ToArgb()));
            }
        }

        /// <summary>Opens the video, checks pictures come and keep coming after a resize, and closes it.</summary>
        static void Plays(Ui ui, string source)
        {
            var video = ui.Get<PictureBox>("videoSourcePlayer");
            // The whole area on the screen, so that it can be read back.
            ui.Form.Location = Point.Empty;
            ui.Form.Size = new Size(1000, 600);
            Application.DoEvents();
            ui.Click("bt_open_video");
            Assert.Equal("关闭视频", ui.Get<Button>("bt_open_video").Text);
            using (var p = Shell(source))
            {
                // An empty or single-colour area gives only a few distinct values, so more than
                // five of the 100 means a picture is drawn.
                Assert.True(Ui.Pump(() => Screen(video).Split(',').Distinct().Count() > 5, 8000), "no picture shown");
                ui.Form.Width -= 100;
                string shown = Screen(video);
                // The pattern moves, so a changed sample shows that frames keep arriving at the
                // new size.
                Assert.True(Ui.Pump(() => Screen(video) != shown, 4000), "no new picture after a resize");
                ui.Click("bt_open_video");
                Assert.Equal("打开视频", ui.Get<Button>("bt_open_video").Text);
                Assert.False(ui.Get<codec>("codec1").IsRun);
                p.Kill();
            }
        }

        [Fact]
        public void NetworkVideoPlaysAndStops()
        {
            using (var ui = new Ui())
            {
                ui.Show<TabControl>("tc_video").SelectedIndex = 1;
                ui.Get<TextBox>("tb_ip_video").Text = "udp://127.0.0.1:5301";
                Plays(ui, TestSource + " -f mpegts udp://127.0.0.1:5301?pkt_size=1316");
            }
        }

        [Fact]
        public void FrameStructuredVideoIsStrippedAndPlays()
        {
            // Climbs from the test build folder to the stub's build output.
            string device = Path.Combine(Path.GetDirectoryName(typeof(VideoTests).Assembly.Location), "../../../../../stubs/PodDevice/bin/Debug/net48/PodDevice.exe");
            using (var ui = new Ui())
            {
                ui.Show<TabControl>("tc_video").SelectedIndex = 1;
                ui.Get<TextBox>("tb_ip_video").Text = "udp://127.0.0.1:5302";
                // The stub takes raw H.264 from ffmpeg's standard output and sends it to port
                // 5302; these settings tell pod how to strip the framing it adds.
                ui.Show<CheckBox>("cb_video_struct").Checked = true;
                ui.Show<ComboBox>("cb_54_lenth").SelectedIndex = 0;
                ui.Get<ComboBox>("cb_54_end").SelectedIndex = 1;
                ui.Get<NumericUpDown>("num_54_head_len").Value = 3;
                Plays(ui, TestSource + " -f h264 - | mono " + device + " video 5302 128 3 1");
            }
        }

        [Fact]
        public void UsbVideoWithoutCaptureDeviceSaysSo()
        {
            using (var ui = new Ui())
            using (var d = new Dialogs())
            {
                ui.Show<TabControl>("tc_video").SelectedIndex = 0;
                ui.Click("bt_open_video");
                // Dialogs records the one message box and closes it so the click can return.
                Assert.Equal(new[] { "请检查视频采集卡连接！" }, d.Messages);
                Assert.Equal(0, ui.Get<ComboBox>("cb_video_device").Items.Count);
            }
        }
    }
}
