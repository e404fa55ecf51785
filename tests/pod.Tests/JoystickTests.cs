/*
 * Writes Linux joystick events into a temporary file that the pod opens as its joystick device
 * through POD_JOYSTICK, and checks the 0x30 frames the pod's timer sends to the peer. Event
 * appends one 8-byte event. Button presses and releases a button, and for each step either checks
 * the next frame or pumps for 200 ms when no frame is expected. The zoom is set to 2 through a
 * status frame before connecting, because the joystick speed is divided by it.
 */
using System;
using System.IO;
using System.Windows.Forms;
using Xunit;

namespace pod.Tests
{
    /// <summary>A file standing in for /dev/input/js0 drives the gimbal through pod's timer.</summary>
    public class JoystickTests
    {
        /// <summary>
        /// Follows the Linux js_event layout: four bytes of time left at zero, the value at 4, the
        /// type at 6 (1 for a button, 2 for an axis) and the number at 7. Flush makes each event
        /// visible to the reader at once.
        /// </summary>
        static void Event(FileStream js, byte type, byte number, short value)
        {
            var e = new byte[8];
            BitConverter.GetBytes(value).CopyTo(e, 4);
            e[6] = type;
            e[7] = number;
            js.Write(e, 0, 8);
            js.Flush();
        }

        static void Button(FileStream js, byte number, Peer peer, Action<byte[]> pressed, Action<byte[]> released)
        {
            Event(js, 1, number, 1);
            if (pressed != null) pressed(peer.Next(0x30));
            else Ui.Pump(() => false, 200);
            Event(js, 1, number, 0);
            if (released != null) released(peer.Next(0x30));
            else Ui.Pump(() => false, 200);
        }

        [Fact]
        public void JoystickMovesTracksZoomsAndSwitchesImage()
        {
            string file = Path.GetTempFileName();
            using (var peer = new Peer())
            using (var ui = new Ui())
            using (var d = new Dialogs())
            using (var js = new FileStream(file, FileMode.Append, FileAccess.Write, FileShare.ReadWrite))
            {
                // A path that does not exist makes the connect fail with "check the joystick
                // connection".
                Environment.SetEnvironmentVariable("POD_JOYSTICK", file + ".none");
                ui.Click("bt_joy_connect");
                Assert.Equal(new[] { "请检查摇杆连接！" }, d.Messages);

                Environment.SetEnvironmentVariable("POD_JOYSTICK", file);
                ui.ConnectUdp(peer);
                peer.Send(JobsTests.Status(0, 0, 0, 0, 0, 0, 0, 2));
                Assert.True(Ui.Pump(() => ui.Get<Label>("lb_zoompos").Text == "2"));
                ui.Click("bt_joy_connect");
                Assert.Equal("已连接", ui.Get<Button>("bt_joy_connect").Text);

                // Full right: 1 cubed times the sensitivity, 20, over the zoom, 2, in hundredths.
                Event(js, 2, 0, 32767);
                var f = peer.Next(0x30);
                Assert.Equal(new[] { 1, 1000, 0 }, new int[] { f[5], BitConverter.ToInt16(f, 7), BitConverter.ToInt16(f, 9) });
                // Checking cb_joy_yaw reverses the yaw direction, so the held full-right stick now
                // gives -1000.
                ui.Show<CheckBox>("cb_joy_yaw").Checked = true;
                Assert.Equal(-1000, BitConverter.ToInt16(peer.Next(0x30), 7));
                Event(js, 2, 0, 0);
                Assert.Equal(0, BitConverter.ToInt16(peer.Next(0x30), 7));

                // Button 2 zooms with 9 while held, button 1 sets video 4 on press, and button 0
                // starts tracking on release with state 6 and command 3.
                Button(js, 2, peer, p => Assert.Equal(9, p[11]), r => Assert.Equal(0, r[11]));
                Button(js, 1, peer, p => Assert.Equal(4, p[13]), null);
                Button(js, 0, peer, null, r => Assert.Equal(new[] { 6, 3 }, new int[] { r[5], r[14] }));
                // Axis 6 at full negative sends track command 48 with parameters 0x11 and 0.
                Event(js, 2, 6, -32767);
                f = peer.Next(0x30);
                Assert.Equal(new[] { 48, 0x11, 0 }, new int[] { f[14], f[15], f[16] });
                Event(js, 2, 6, 0);

                ui.Click("bt_joy_connect");
                Assert.Equal("连接摇杆", ui.Get<Button>("bt_joy_connect").Text);
            }
        }
    }
}
