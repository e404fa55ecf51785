/*
 * Drives the pod form the way a user would, through clicks, keys, mouse events and control values,
 * while a Peer stands in for the pod. Each outgoing frame is checked by its type byte and the
 * offsets of its fields. Ui opens the form and reaches into its controls, Peer takes frames over
 * UDP or TCP and can send frames back, and Dialogs records message boxes and answers file dialogs.
 * Most jobs connect over UDP before acting so the peer sees the frames. Status builds the pod's
 * 0x40 report frame, which the label and joystick jobs feed back into the form.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace pod.Tests
{
    /// <summary>One test a job of pod's, through the form, with a peer standing for the pod.</summary>
    public class JobsTests
    {
        /// <summary>
        /// Reads the signed 16-bit field at offset at; the frames keep speeds, angles and track
        /// points in fields of this size.
        /// </summary>
        static short I16(byte[] f, int at) { return BitConverter.ToInt16(f, at); }
        /// <summary>
        /// Gathers several fields into one array so a single Assert.Equal compares them all and a
        /// failure shows every value.
        /// </summary>
        static int[] V(params int[] v) { return v; }

        [Fact]
        public void StartListsPortsDevicesAddressesAndHidesParameters()
        {
            new Properties.Settings { cpuid = "" }.Save();
            pod shown = null;
            int tabs = 0, addresses = 0;
            // Main blocks in the message loop until the form closes, so a WinForms timer, which
            // ticks on that loop, inspects the form from inside and then closes it to let Main
            // return.
            var t = new System.Windows.Forms.Timer { Interval = 200 };
            t.Tick += (s, e) =>
            {
                shown = Application.OpenForms.OfType<pod>().FirstOrDefault();
                // A tick that comes before the form exists or is shown just waits for the next
                // tick, 200 ms later.
                if (shown == null || !shown.Visible) return;
                var ui = new Ui(shown);
                tabs = ui.Get<TabControl>("tabControl1").TabPages.Count;
                addresses = ui.Get<ComboBox>("cb_local_ip").Items.Count;
                t.Stop();
                shown.Close();
            };
            t.Start();
            // Program.Main is non-public, so reflection finds it and invokes it with no arguments.
            typeof(pod).Assembly.GetType("pod.Program").GetMethod("Main", BindingFlags.Static | BindingFlags.NonPublic).Invoke(null, null);
            Assert.NotNull(shown);
            // Three tab pages means the password-guarded parameter tab is hidden; Unlock brings
            // the count to four, as the password job shows.
            Assert.Equal(3, tabs);
            Assert.True(addresses > 0);
        }

        [Fact]
        public void ConnectsAndDisconnectsOverUdpAndTcp()
        {
            using (var peer = new Peer())
            using (var ui = new Ui())
            {
                ui.ConnectUdp(peer);
                // Once connected, bt_serial reads "disconnect" (断开连接), so the same button toggles
                // the link.
                Assert.Equal("断开连接", ui.Get<Button>("bt_serial").Text);
                ui.Click("bt_pod_stop");
                // bt_pod_stop sends a 0x30 control frame whose state byte, at offset 5, is 1.
                Assert.Equal(1, peer.Next(0x30)[5]);
                ui.Click("bt_serial");
                Assert.Equal("连接", ui.Get<Button>("bt_serial").Text);

                // Tab 2 of tc_control selects the network link to the address in tb_hi_ip, and the
                // peer listens before the click so the connect can succeed.
                peer.ListenTcp();
                ui.Show<TabControl>("tc_control").SelectedIndex = 2;
                ui.Get<TextBox>("tb_hi_ip").Text = "127.0.0.1";
                ui.Click("bt_serial");
                ui.Click("bt_pod_stop");
                Assert.Equal(1, peer.Next(0x30)[5]);
                Assert.Equal("断开连接", ui.Get<Button>("bt_serial").Text);
                ui.Click("bt_serial");
                Assert.Equal("连接", ui.Get<Button>("bt_serial").Text);
            }
        }

        [Fact]
        public void GimbalMovesByButtonsKeysAngleAndMouse()
        {
            using (var peer = new Peer())
            using (var ui = new Ui())
            {
                ui.Unlock();
                ui.ConnectUdp(peer);
                // In the 0x30 frame the yaw speed sits at offsets 7-8 and the pitch speed at 9-10;
                // bt_pod_up sends state 1 with pitch speed 1000.
                ui.Click("bt_pod_up");
                var f = peer.Next(0x30);
                Assert.Equal(V(1, 1000), V(f[5], I16(f, 9)));
                ui.Key(Keys.M);
                ui.Key(Keys.A);
                f = peer.Next(0x30);
                // Holding A moves yaw at -1100. Releasing the key sends state 1 with both speeds
                // back at zero.
                Assert.Equal(V(1, -1100), V(f[5], I16(f, 7)));
                ui.Key(Keys.A, false);
                f = peer.Next(0x30);
                Assert.Equal(V(1, 0, 0), V(f[5], I16(f, 7), I16(f, 9)));
                // Angles go out in the speed slots with state 11, in steps of 180/32768 degree: 90
                // becomes 16384 and -45 becomes -8192.
                ui.Show<NumericUpDown>("num_pod_yaw_angle").Value = 90;
                ui.Get<NumericUpDown>("num_pod_pitch_angle").Value = -45;
                ui.Click("bt_pod_set_angle");
                f = peer.Next(0x30);
                Assert.Equal(V(11, 16384, -8192), V(f[5], I16(f, 7), I16(f, 9)));
                // Protect sends angle mode again, this time with both angles at zero.
                ui.Click("bt_pod_protect");
                f = peer.Next(0x30);
                Assert.Equal(V(11, 0, 0), V(f[5], I16(f, 7), I16(f, 9)));
                ui.Click("bt_pod_goto_zero");
                Assert.Equal(4, peer.Next(0x30)[5]);
                // Follow is bit 0 of offset 6. Turning follow on uses state 3, and turning it off
                // uses state 10.
                ui.Click("bt_pod_yaw_follow");
                f = peer.Next(0x30);
                Assert.Equal(V(3, 1), V(f[5], f[6] & 1));
                ui.Click("bt_pod_yaw_follow_dis");
                f = peer.Next(0x30);
                Assert.Equal(V(10, 0), V(f[5], f[6] & 1));
                // Motor power goes out with state 0 and bit 1 of offset 6 set, after which the
                // button reads "motor on" (开电机).
                ui.Click("bt_pod_motor_power");
                f = peer.Next(0x30);
                Assert.Equal(V(0, 1), V(f[5], f[6] >> 1));
                Assert.Equal("开电机", ui.Get<Button>("bt_pod_motor_power").Text);
                // Holding Ctrl sends state 1. Clear then drops the frames queued so far, so the
                // second press and release is judged by its own frames, which end with state 1 and
                // zero speeds.
                ui.Key(Keys.ControlKey);
                Assert.Equal(1, peer.Next(0x30)[5]);
                ui.Key(Keys.ControlKey, false);
                peer.Clear();
                ui.Key(Keys.ControlKey);
                ui.Key(Keys.ControlKey, false);
                f = peer.Next(0x30);
                Assert.Equal(V(1, 0, 0), V(f[5], I16(f, 7), I16(f, 9)));
            }
        }

        [Fact]
        public void CalibratesGyroSetsZeroAndSaves()
        {
            using (var peer = new Peer())
            using (var ui = new Ui())
            {
                ui.Unlock();
                ui.ConnectUdp(peer);
                // Each button sends a 0x31 frame whose command byte at offset 5 is the value
                // listed beside it.
                foreach (var (button, cmd) in new[] { ("bt_pod_calib_gyro", 9), ("bt_pod_offset", 5), ("bt_pod_save", 6) })
                {
                    ui.Click(button);
                    Assert.Equal(cmd, peer.Next(0x31)[5]);
                }
            }
        }

        [Fact]
        public void TracksByButtonsKeyDoubleClickAndCancelsByRightClick()
        {
            using (var peer = new Peer())
            using (var ui = new Ui())
            {
                ui.ConnectUdp(peer);
                // Track start sends state 6 with track command 3 at offset 14; track stop sends
                // state 1 with command 1.
                ui.Click("bt_track_start");
                var f = peer.Next(0x30);
                Assert.Equal(V(6, 3), V(f[5], f[14]));
                ui.Click("bt_track_stop");
                f = peer.Next(0x30);
                Assert.Equal(V(1, 1), V(f[5], f[14]));
                // Choosing track size index 2 sends command 34 at once, with no button press.
                ui.Show<ComboBox>("cb_track_size").SelectedIndex = 2;
                Assert.Equal(34, peer.Next(0x30)[14]);
                // T toggles tracking: the first press starts it (3), and the next press after a
                // release stops it (1).
                ui.Key(Keys.T);
                Assert.Equal(3, peer.Next(0x30)[14]);
                ui.Key(Keys.T, false);
                ui.Key(Keys.T);
                Assert.Equal(1, peer.Next(0x30)[14]);
                var video = ui.Get<PictureBox>("videoSourcePlayer");
                // A double-click a quarter in from the left and top sends state 6. It then sends a
                // 0x31 frame with command 10 at offset 8 and the point -480, -270 at offsets 9 and
                // 11, which is a quarter of 1920 and of 1080 left of and above the centre. The x
                // value also shows in tb_track_point_x.
                ui.Raise(video, "OnMouseDoubleClick", new MouseEventArgs(MouseButtons.Left, 2, video.Width / 4, video.Height / 4, 0));
                Assert.Equal(6, peer.Next(0x30)[5]);
                f = peer.Next(0x31);
                Assert.Equal(V(10, -480, -270), V(f[8], I16(f, 9), I16(f, 11)));
                Assert.Equal("-480", ui.Get<TextBox>("tb_track_point_x").Text);
                // A right click cancels tracking with state 1 and command 1.
                ui.Raise(video, "OnMouseDown", new MouseEventArgs(MouseButtons.Right, 1, 5, 5, 0));
                f = peer.Next(0x30);
                Assert.Equal(V(1, 1), V(f[5], f[14]));
            }
        }

        [Fact]
        public void CameraZoomsWhileHeldAndTakesItsSettings()
        {
            using (var peer = new Peer())
            using (var ui = new Ui())
            {
                ui.Unlock();
                ui.ConnectUdp(peer);
                // Mouse-down on the zoom button starts zooming, with command 9 at offset 11 and
                // speed 4 at offset 12; the click that ends the press sends 0.
                var zoom = ui.Show<Button>("bt_kj_zoom_far");
                ui.Raise(zoom, "OnMouseDown", new MouseEventArgs(MouseButtons.Left, 1, 1, 1, 0));
                var f = peer.Next(0x30);
                Assert.Equal(V(9, 4), V(f[11], f[12]));
                zoom.PerformClick();
                Assert.Equal(0, peer.Next(0x30)[11]);
                // K zooms with 8 while held, and letting go of it sends 0.
                ui.Key(Keys.K);
                Assert.Equal(8, peer.Next(0x30)[11]);
                ui.Key(Keys.K, false);
                Assert.Equal(0, peer.Next(0x30)[11]);
                // A single wheel notch of +120 sends two frames, zoom 9 and then stop 0.
                ui.Raise(ui.Get<PictureBox>("videoSourcePlayer"), "OnMouseWheel", new MouseEventArgs(MouseButtons.None, 0, 1, 1, 120));
                Assert.Equal(9, peer.Next(0x30)[11]);
                Assert.Equal(0, peer.Next(0x30)[11]);
                // A button that toggles is listed twice: the recorder gives 20 on the first click
                // and 21 on the second.
                foreach (var (button, cmd1) in new[] { ("bt_kj_bright_light", 2), ("bt_kj_bright_dark", 3), ("bt_kj_contrast_add", 4), ("bt_kj_contrast_re", 5),
                                                       ("bt_kj_photo", 19), ("bt_kj_recoder", 20), ("bt_kj_recoder", 21), ("bt_ir_correct", 13) })
                {
                    ui.Click(button);
                    Assert.Equal(cmd1, peer.Next(0x30)[11]);
                }
                // These commands go out in the 0x31 frame at offset 6; defog likewise alternates
                // between 22 and 23.
                foreach (var (button, cmd) in new[] { ("bt_kj_color_add", 10), ("bt_kj_color_re", 11), ("bt_kj_defog", 22), ("bt_kj_defog", 23) })
                {
                    ui.Click(button);
                    Assert.Equal(cmd, peer.Next(0x31)[6]);
                }
                // A combo change sends at once. IR palette index 1 gives command 18, fusion index
                // 2 gives command 22 with the index at offset 12, and image switch index 4 gives
                // video byte 5 at offset 13.
                ui.Show<ComboBox>("cb_ir_color").SelectedIndex = 1;
                Assert.Equal(18, peer.Next(0x30)[11]);
                ui.Show<ComboBox>("cbb_fuse").SelectedIndex = 2;
                f = peer.Next(0x30);
                Assert.Equal(V(22, 2), V(f[11], f[12]));
                ui.Show<ComboBox>("cb_imag_sw").SelectedIndex = 4;
                Assert.Equal(5, peer.Next(0x30)[13]);
                // V and a middle click each set the video byte at offset 13, to 1 and to 2.
                ui.Key(Keys.V);
                Assert.Equal(1, peer.Next(0x30)[13]);
                ui.Key(Keys.V, false);
                ui.Raise(ui.Get<PictureBox>("videoSourcePlayer"), "OnMouseDown", new MouseEventArgs(MouseButtons.Middle, 1, 5, 5, 0));
                Assert.Equal(2, peer.Next(0x30)[13]);
            }
        }

        /// <summary>A status frame as the pod sends it.</summary>
        internal static byte[] Status(double lon, double lat, float height, byte track, short yaw, short pitch, byte video, float zoom)
        {
            // The pod's 47-byte report holds these fields: longitude and latitude as doubles at 5
            // and 13, a float height at 21, the track state at 27, yaw and pitch shorts at 28 and
            // 30, video at 34 and a float zoom at 35. Frame then seals the buffer as a type 0x40
            // frame.
            var f = new byte[47];
            BitConverter.GetBytes(lon).CopyTo(f, 5);
            BitConverter.GetBytes(lat).CopyTo(f, 13);
            BitConverter.GetBytes(height).CopyTo(f, 21);
            f[27] = track;
            BitConverter.GetBytes(yaw).CopyTo(f, 28);
            BitConverter.GetBytes(pitch).CopyTo(f, 30);
            f[34] = video;
            BitConverter.GetBytes(zoom).CopyTo(f, 35);
            Protocol_Class.Frame(f, 47, 0x40);
            return f;
        }

        [Fact]
        public void StatusFramesFillTheLabels()
        {
            using (var peer = new Peer())
            using (var ui = new Ui())
            {
                ui.ConnectUdp(peer);
                // Yaw 16384 and pitch -8192 must read back as 90 and -45, track 2 as tracking (跟踪)
                // and video 1 as infrared (红外).
                peer.Send(Status(116.1234567, 39.7654321, 123.5f, 2, 16384, -8192, 1, 12.5f));
                // Labels change on the UI thread after a read, so Pump runs the message loop until
                // the zoom label shows 12.5 before the other labels are read.
                Assert.True(Ui.Pump(() => ui.Get<Label>("lb_zoompos").Text == "12.5"));
                Assert.Equal(new[] { "90", "-45", "红外", "跟踪", "116.1234567", "39.7654321", "123.5" },
                    new[] { "lb_yaw_angle", "lb_pitch_angle", "lb_video", "lb_track_state", "lb_longi", "lb_lati", "lb_height" }.Select(l => ui.Get<Label>(l).Text));
                // Over the pod's network port its frames begin BB 6D DC.
                ui.Click("bt_serial");
                peer.ListenTcp();
                ui.Show<TabControl>("tc_control").SelectedIndex = 2;
                ui.Get<TextBox>("tb_hi_ip").Text = "127.0.0.1";
                ui.Click("bt_serial");
                // Waits until the peer has accepted the connection, so there is a stream to write
                // on.
                Assert.True(Ui.Pump(() => peer.Tcp != null));
                var f = Status(116, 39, 50, 0, 0, 0, 0, 3);
                // Only the first two header bytes change; the body and the type stay as Status
                // built them.
                f[0] = 0xBB; f[1] = 0x6D;
                peer.Tcp.GetStream().Write(f, 0, f.Length);
                Assert.True(Ui.Pump(() => ui.Get<Label>("lb_zoompos").Text == "3"));
            }
        }

        [Fact]
        public void PeriodicCommandGoesOutEverySecond()
        {
            using (var peer = new Peer())
            using (var ui = new Ui())
            {
                ui.Unlock();
                ui.ConnectUdp(peer);
                ui.Show<CheckBox>("cb_timer_cmd").Checked = true;
                // The frame is 7 bytes of type 0x00 and is compared byte for byte; two such frames
                // in a row show that the command repeats while the box is checked.
                Assert.Equal(new byte[] { 0x55, 0xAA, 0xDC, 0x04, 0x00, 0x00, 0x04 }, peer.Next(0x00));
                Assert.Equal(new byte[] { 0x55, 0xAA, 0xDC, 0x04, 0x00, 0x00, 0x04 }, peer.Next(0x00));
            }
        }

        [Fact]
        public void PasswordShowsTheParameterTabOnThisMachineOnly()
        {
            var ui = new Ui();
            var tabs = ui.Get<TabControl>("tabControl1");
            ui.Show<TextBox>("tb_password").Text = "wrong";
            // A wrong password leaves the count at three tabs.
            ui.Click("bt_open_para_set");
            Assert.Equal(3, tabs.TabPages.Count);
            ui.Unlock();
            Assert.Equal(4, tabs.TabPages.Count);
            // Closing saves the unlock, so the next start shows four tabs; the start after that is
            // asserted back at three.
            ui.Form.Close();
            using (ui = new Ui())
                Assert.Equal(4, ui.Get<TabControl>("tabControl1").TabPages.Count);
            using (ui = new Ui())
                Assert.Equal(3, ui.Get<TabControl>("tabControl1").TabPages.Count);
        }

        [Fact]
        public void PidFlashAndPassThroughFrames()
        {
            using (var peer = new Peer())
            using (var ui = new Ui())
            {
                ui.Unlock();
                ui.ConnectUdp(peer);
                // PID index 2 goes out as id 2 at offset 5, with the gains as floats at 6, 10 and
                // 14, in a 19-byte 0x35 frame. Saving sets bit 7 on the id, giving 0x82.
                ui.Show<ComboBox>("cb_pid_id").SelectedIndex = 2;
                ui.Get<TextBox>("tb_pid_p").Text = "1.5";
                ui.Get<TextBox>("tb_pid_i").Text = "0.25";
                ui.Get<TextBox>("tb_pid_d").Text = "2";
                ui.Click("bt_pid_set");
                var f = peer.Next(0x35);
                Assert.Equal(new[] { 19f, 2, 1.5f, 0.25f, 2 }, new float[] { f.Length, f[5], BitConverter.ToSingle(f, 6), BitConverter.ToSingle(f, 10), BitConverter.ToSingle(f, 14) });
                ui.Click("bt_save_pid");
                Assert.Equal(0x82, peer.Next(0x35)[5]);
                ui.Click("bt_auto_pid");
                Assert.Equal(1, peer.Next(0x31)[5]);
                ui.Show<TextBox>("tb_flash_id").Text = "1A";
                ui.Get<TextBox>("tb_flash_data").Text = "FF";
                // Double-clicking label21 sends the flash id and data as hex bytes, 0x1A at offset
                // 5 and 0xFF at offset 6.
                ui.Raise(ui.Get<Label>("label21"), "OnDoubleClick", EventArgs.Empty);
                f = peer.Next(0x34);
                Assert.Equal(V(0x1A, 0xFF), V(f[5], f[6]));
                // Each pass-through button puts its value, 10 or 11, at offset 6 of a 0x33 frame.
                ui.Click("bt_uart_pass");
                Assert.Equal(10, peer.Next(0x33)[6]);
                ui.Click("bt_uart_pass_IR");
                Assert.Equal(11, peer.Next(0x33)[6]);
            }
        }

        [Fact]
        public void UpgradeAsksThePodThenPacksTheFirstPacketWhenReady()
        {
            var bin = Path.GetTempFileName();
            // A 120-byte image is cut into three packets carrying 50, 50 and 20 bytes.
            File.WriteAllBytes(bin, Enumerable.Range(0, 120).Select(i => (byte)i).ToArray());
            using (var peer = new Peer())
            using (var ui = new Ui())
            using (var d = new Dialogs())
            {
                ui.Unlock();
                ui.ConnectUdp(peer);
                // The open-file dialog is answered by typing the path into its editable combo box
                // and clicking Open.
                d.Answer = f =>
                {
                    f.Controls.OfType<ComboBox>().First(c => c.DropDownStyle == ComboBoxStyle.DropDown).Text = bin;
                    f.Controls.OfType<Button>().First(b => b.Text == "Open").PerformClick();
                    return true;
                };
                ui.Click("bt_upgrade");
                // bt_upgrade first only asks the pod, with command 3 in a 0x36 frame; no image
                // packet goes out until the pod answers.
                Assert.Equal(3, peer.Next(0x36)[5]);
                // The pod's ready answer is an 8-byte 0x14 frame with 0x40 at offset 6, which the
                // parser turns into restate 4.
                var ready = new byte[8];
                ready[6] = 0x40;
                Protocol_Class.Frame(ready, 8, 0x14);
                peer.Send(ready);
                Assert.True(Ui.Pump(() => ui.Form.upgrade_pack[4] == 0x14));
                // The first packet has length 55, type 0x14, index 0 and flag 0, followed by image
                // bytes 0, 1 and 2.
                Assert.Equal(new byte[] { 0x55, 0xAA, 0xDC, 55, 0x14, 0, 0x00, 0, 1, 2 }, ui.Form.upgrade_pack.Take(10));
            }
        }

        [Fact]
        public void ResizingScalesControlsAndVideoArea()
        {
            using (var ui = new Ui())
            {
                var video = ui.Get<PictureBox>("videoSourcePlayer");
                int width = video.Width, button = ui.Get<Button>("bt_serial").Width;
                // Halving the form width should about halve the video area, within 20 pixels, and
                // the buttons, within 5. DoEvents lets the resize handler run before the sizes are
                // read.
                ui.Form.Width = ui.Form.Width / 2;
                Application.DoEvents();
                Assert.InRange(video.Width, width / 2 - 20, width / 2 + 20);
                Assert.InRange(ui.Get<Button>("bt_serial").Width, button / 2 - 5, button / 2 + 5);
                // The SDL surface takes the video width rounded down to an even number, so 641
                // becomes 640.
                Assert.Equal(video.Width & ~1, ui.Get<SDLHelper>("sdlVideo").Width);
            }
        }

        [Fact]
        public void ClosingSavesSettingsAndTheNextStartRestoresThem()
        {
            // The values set here are saved when the form closes at the end of the block.
            using (var ui = new Ui())
            {
                ui.Get<TextBox>("tb_udp_mul_ip").Text = "239.0.0.99";
                ui.Get<TextBox>("tb_ip_video").Text = "udp://127.0.0.1:5999";
                ui.Show<TabControl>("tc_control").SelectedIndex = 2;
            }
            using (var ui = new Ui())
            {
                Assert.Equal("239.0.0.99", ui.Get<TextBox>("tb_udp_mul_ip").Text);
                Assert.Equal("udp://127.0.0.1:5999", ui.Get<TextBox>("tb_ip_video").Text);
                Assert.Equal(2, ui.Get<TabControl>("tc_control").SelectedIndex);
                // Puts the defaults back so that later jobs and starts do not inherit the changed
                // values.
                ui.Get<TextBox>("tb_udp_mul_ip").Text = "239.0.0.10";
                ui.Get<TextBox>("tb_ip_video").Text = "udp://127.0.0.1:5000";
                ui.Get<TabControl>("tc_control").SelectedIndex = 0;
            }
        }
    }
}
