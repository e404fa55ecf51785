using System;
using System.Diagnostics;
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
            return Process.Start(new ProcessStartInfo("bash", "-c \"" + command + "\"") { UseShellExecute = false, RedirectStandardError = true });
        }

        const string TestSource = "ffmpeg -loglevel error -re -f lavfi -i testsrc=size=320x240:rate=25 -t 8 -c:v libx264 -preset ultrafast -tune zerolatency -g 10";

        static void Plays(Ui ui, string source)
        {
            ui.Click("bt_open_video");
            Assert.Equal("关闭视频", ui.Get<Button>("bt_open_video").Text);
            var codec = ui.Get<codec>("codec1");
                        using (var p = Shell(source))
            {
                Assert.True(Ui.Pump(() => codec.Frames > 5, 8000), "no pictures decoded");
                ui.Form.Width -= 100;
                int shown = codec.Frames;
                Assert.True(Ui.Pump(() => codec.Frames > shown + 5, 4000), "no pictures after a resize");
                ui.Click("bt_open_video");
                Assert.Equal("打开视频", ui.Get<Button>("bt_open_video").Text);
                Assert.False(codec.IsRun);
                p.Kill();
            }
        }

        [Fact]
        public void C14_NetworkVideoPlaysAndStops()
        {
            using (var ui = new Ui())
            {
                ui.Show<TabControl>("tc_video").SelectedIndex = 1;
                ui.Get<TextBox>("tb_ip_video").Text = "udp://127.0.0.1:5301";
                Plays(ui, TestSource + " -f mpegts udp://127.0.0.1:5301?pkt_size=1316");
            }
        }

        [Fact]
        public void C14_FrameStructuredVideoIsStrippedAndPlays()
        {
            string device = Path.Combine(Path.GetDirectoryName(typeof(VideoTests).Assembly.Location), "../../../../../stubs/PodDevice/bin/Debug/net48/PodDevice.exe");
            using (var ui = new Ui())
            {
                ui.Show<TabControl>("tc_video").SelectedIndex = 1;
                ui.Get<TextBox>("tb_ip_video").Text = "udp://127.0.0.1:5302";
                ui.Show<CheckBox>("cb_video_struct").Checked = true;
                ui.Show<ComboBox>("cb_54_lenth").SelectedIndex = 0;
                ui.Get<ComboBox>("cb_54_end").SelectedIndex = 1;
                ui.Get<NumericUpDown>("num_54_head_len").Value = 3;
                Plays(ui, TestSource + " -f h264 - | mono " + device + " video 5302 128 3 1");
            }
        }

        [Fact]
        public void C15_UsbVideoWithoutCaptureDeviceSaysSo()
        {
            using (var ui = new Ui())
            using (var d = new Dialogs())
            {
                ui.Show<TabControl>("tc_video").SelectedIndex = 0;
                ui.Click("bt_open_video");
                Assert.Equal(new[] { "请检查视频采集卡连接！" }, d.Messages);
                Assert.Equal(0, ui.Get<ComboBox>("cb_video_device").Items.Count);
            }
        }
    }
}
