/*
 * Checks the byte-level rules the pod's jobs rest on, mostly by calling protocol and form members
 * directly. Protocol_Class packs each kind of command into a buffer that starts 55 AA DC, then
 * holds a length counting the bytes after that header, a type byte and a checksum that Peer.Check
 * verifies. Receive feeds bytes into the form's receive buffer and invokes its parser by
 * reflection, with no connection open. Other tests cover the TCP wrapper, connect failures, how
 * send_check rotates between frames, how the upgrade image is cut into packets, and how codec
 * strips headers and tails.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace pod.Tests
{
    /// <summary>The rules pod's jobs rest on: frames, the receive parser, the TCP wrapper, send_check and the upgrade packets.</summary>
    public class RulesTests
    {
        /// <summary>
        /// Reaches the form's non-public instance methods Pro_rx_data, send_check and pack_upgrade.
        /// </summary>
        static readonly BindingFlags Any = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;

        [Fact]
        public void PackMethodsFrameEachFieldWithLengthAndChecksum()
        {
            var p = new Protocol_Class();
            // Worked trace: follow 1 and motor_power 1 pack into offset 6 as 3, speed_yaw -300
            // becomes D4 FE little-endian, and the length 17 is the 20-byte frame less its three
            // header bytes.
            p.a1.state = 1; p.a1.speed_yaw = -300; p.a1.speed_pitch = 200; p.a1.angle_yaw = 7; p.a1.follow = 1; p.a1.motor_power = 1;
            p.c1.cmd1 = 9; p.c1.speed = 4; p.c1.video = 5; p.e1.cmd = 48; p.e1.parameter1 = 0x11; p.e1.parameter2 = 2; p.e1.video = 1;
            p.Pack();
            Assert.Equal(new byte[] { 0x55, 0xAA, 0xDC, 17, 0x30, 1, 3, 0xD4, 0xFE, 200, 0, 9, 4, 5, 48, 0x11, 2, 1, 0 }, p.pack_buf[0].Take(19));
            Peer.Check(p.pack_buf[0]);
            // In state 11 the speed slots at offsets 7-10 carry the angles instead, angle_yaw 7
            // and then pitch 0.
            p.a1.state = 11;
            p.Pack();
            Assert.Equal(new byte[] { 7, 0, 0, 0 }, p.pack_buf[0].Skip(7).Take(4));

            // The 0x31 frame is 16 bytes, with commands at offsets 5, 6 and 8 and c2's parameter
            // at 7. para1 -480 packs as 20 FE and para2 270 as 0E 01.
            p.a2.cmd = 9; p.c2.cmd = 22; p.c2.para = 1; p.e2.cmd = 10; p.e2.para1 = -480; p.e2.para2 = 270;
            p.Pack2();
            Assert.Equal(new byte[] { 13, 0x31, 9, 22, 1, 10, 0x20, 0xFE, 0x0E, 0x01, 0, 0 }, p.pack_buf[1].Skip(3).Take(12));
            Peer.Check(p.pack_buf[1]);

            // The GPS time packs the year as a little-endian short, so 2026 is EA 07, followed by
            // month, day, hour, minute and second; the six floats start at offset 13.
            p.m.gps_time = new DateTime(2026, 12, 16, 8, 30, 15);
            p.m.longitude = 116.5f; p.m.latitude = 39.25f; p.m.height = 50; p.m.uav_yaw = 90; p.m.uav_pitch = -5; p.m.uav_roll = 1.5f;
            p.Pack3();
            Assert.Equal(new byte[] { 45, 0x32, 0xEA, 0x07, 12, 16, 8, 30, 15 }, p.pack_buf[2].Skip(3).Take(9));
            Assert.Equal(new[] { 116.5f, 39.25f, 50, 90, -5, 1.5f }, Enumerable.Range(0, 6).Select(i => BitConverter.ToSingle(p.pack_buf[2], 13 + 4 * i)));
            Peer.Check(p.pack_buf[2]);

            // The uv, flash, pid and X packers share pack_buf[3], so each check reads only its own
            // length: 8 bytes for uv and flash, 19 for pid.
            p.uv.save = 1; p.uv.protocol_type = 11;
            p.Pack_uv();
            Assert.Equal(new byte[] { 5, 0x33, 1, 11 }, p.pack_buf[3].Skip(3).Take(4));
            Peer.Check(p.pack_buf[3].Take(8).ToArray());
            p.flash.id = 0x1A; p.flash.data = 0xFF;
            p.Pack_Flash();
            Assert.Equal(new byte[] { 5, 0x34, 0x1A, 0xFF }, p.pack_buf[3].Skip(3).Take(4));
            Peer.Check(p.pack_buf[3].Take(8).ToArray());
            // Save sets bit 7 on the id, so id 3 becomes 0x83.
            p.pid.save = 1; p.pid.id = 3; p.pid.pid = new[] { 1.5f, 0.25f, 2f };
            p.Pack_pid();
            Assert.Equal(new byte[] { 16, 0x35, 0x83 }, p.pack_buf[3].Skip(3).Take(3));
            Assert.Equal(2f, BitConverter.ToSingle(p.pack_buf[3], 14));
            Peer.Check(p.pack_buf[3].Take(19).ToArray());
            // The X frame's length byte is 29, which makes 32 bytes with the header.
            p.x.cmd = 3;
            p.Pack_X();
            Assert.Equal(new byte[] { 29, 0x36, 3, 0 }, p.pack_buf[3].Skip(3).Take(4));
            Peer.Check(p.pack_buf[3]);
        }

        /// <summary>
        /// Drives the receive parser directly, passing the same buffer and rx_class the form uses,
        /// without any connection.
        /// </summary>
        static void Receive(Ui ui, params byte[] bytes)
        {
            ui.Get<List<byte>>("buffer").AddRange(bytes);
            typeof(pod).GetMethod("Pro_rx_data", Any).Invoke(ui.Form, new[] { ui.Get<object>("buffer"), ui.Get<object>("rx_class") });
        }

        [Fact]
        public void ParserFindsFramesInNoiseAndAcrossReads()
        {
            using (var ui = new Ui())
            {
                var status = JobsTests.Status(1, 2, 3, 3, 0, 0, 2, 4);
                // The noise holds 55 AA starts that are not a frame, and only the first 20 status
                // bytes follow, so nothing is parsed yet and the zoom label keeps 0.0.
                Receive(ui, new byte[] { 0x00, 0x55, 0xAA, 0x55, 0xAA, 0xDB }.Concat(status.Take(20)).ToArray());
                Assert.Equal("0.0", ui.Get<Label>("lb_zoompos").Text);
                // The remaining bytes complete the frame that was kept: zoom 4, track 3 as lost
                // (丢失) and video 2 as 2K.
                Receive(ui, status.Skip(20).ToArray());
                Assert.Equal(new[] { "4", "丢失", "2K" }, new[] { "lb_zoompos", "lb_track_state", "lb_video" }.Select(l => ui.Get<Label>(l).Text));
                // An upgrade answer is an 8-byte 0x14 frame: 0x10 at offset 6 sets restate to 1,
                // and 0x40 sets it to 4.
                var ack = new byte[8];
                ack[6] = 0x10;
                Protocol_Class.Frame(ack, 8, 0x14);
                Receive(ui, ack);
                Assert.Equal(1, ui.Form.restate);
                ack[6] = 0x40;
                Protocol_Class.Frame(ack, 8, 0x14);
                Receive(ui, ack);
                Assert.Equal(4, ui.Form.restate);
            }
        }

        [Fact]
        public void TcpWrapsEachFrameWithItsLengthAndByteSum()
        {
            using (var peer = new Peer())
            using (var ui = new Ui())
            {
                peer.ListenTcp();
                ui.Show<TabControl>("tc_control").SelectedIndex = 2;
                ui.Get<TextBox>("tb_hi_ip").Text = "127.0.0.1";
                ui.Click("bt_serial");
                ui.Click("bt_pod_up");
                var f = peer.Next(0x30);
                // Each wrapped frame is EB 90, then the frame length, the frame itself and the low
                // byte of its byte sum, so 3 + 20 + 1 = 24 bytes.
                var w = peer.Wrapped.Last();
                Assert.Equal(new byte[] { 0xEB, 0x90, 20 }, w.Take(3));
                Assert.Equal(f, w.Skip(3).Take(20));
                Assert.Equal((byte)f.Sum(b => b), w[23]);
            }
        }

        [Fact]
        public void ConnectFailuresAreShownAndTheTcpReceiverEndsWithThePodOrTheWindow()
        {
            using (var d = new Dialogs())
            {
                var ui = new Ui();
                // Tab 0 with no COM port named must fail with "check the serial connection". TCP
                // with nothing listening must fail with a message starting "connection error", and
                // the button must stay at connect.
                ui.Show<TabControl>("tc_control").SelectedIndex = 0;
                ui.Get<ComboBox>("cb_com").Text = "";
                ui.Click("bt_serial");
                ui.Show<TabControl>("tc_control").SelectedIndex = 2;
                ui.Get<TextBox>("tb_hi_ip").Text = "127.0.0.1";
                ui.Click("bt_serial");
                Assert.Equal("请检查串口连接", d.Messages[0]);
                Assert.StartsWith("连接出错 ", d.Messages[1]);
                Assert.Equal("连接", ui.Get<Button>("bt_serial").Text);
                // The pod's TCP link goes to port 2000 on the entered address.
                var listener = new TcpListener(IPAddress.Loopback, 2000);
                listener.Start();
                try
                {
                    ui.Click("bt_serial");
                    // The peer closes at once, and the receiver thread must end within three
                    // seconds.
                    listener.AcceptTcpClient().Close();
                    Assert.True(ui.Get<Thread>("thr_hi_tcp_recv").Join(3000), "the receiver spins on after the pod closed");
                    // Disconnecting and connecting again gives a connection that the peer keeps
                    // open.
                    ui.Click("bt_serial");
                    ui.Click("bt_serial");
                    using (var quiet = listener.AcceptTcpClient())
                    {
                        ui.Form.Close();
                        Assert.True(ui.Get<Thread>("thr_hi_tcp_recv").Join(3000), "the receiver outlives the window");
                        // Closing the window must end the receiver and close the socket, so the
                        // peer's read returns 0.
                        Assert.Equal(0, quiet.GetStream().Read(new byte[1], 0, 1));
                    }
                }
                finally { listener.Stop(); }
            }
        }

        [Fact]
        public void SendCheckSendsEachPartAndKeepsOnlyMotionAfterwards()
        {
            using (var peer = new Peer())
            using (var ui = new Ui())
            {
                ui.ConnectUdp(peer);
                var p = ui.Get<Protocol_Class>("protocol");
                var sendCheck = typeof(pod).GetMethod("send_check", Any);
                p.a1.state = 3; p.c1.cmd1 = 19; p.e1.cmd = 3;
                // With pack_id 0, send_check sends the 0x30 frame. Afterwards the one-shot
                // commands clear to 0 and the state becomes 15, so only motion remains.
                p.pack_id = 0;
                sendCheck.Invoke(ui.Form, null);
                var f = peer.Next(0x30);
                Assert.Equal(new[] { 3, 19, 3 }, new int[] { f[5], f[11], f[14] });
                Assert.Equal(new[] { 15, 0, 0 }, new int[] { p.a1.state, p.c1.cmd1, p.e1.cmd });
                // pack_id 10 still sends a 0x30 frame, after which pack_id is 1 and pack_len is
                // 16, the size of the 0x31 frame.
                p.pack_id = 10;
                sendCheck.Invoke(ui.Form, null);
                Assert.Equal(15, peer.Next(0x30)[5]);
                Assert.Equal(new[] { 1, 16 }, new[] { p.pack_id, p.pack_len });
                p.a2.cmd = 6; p.c2.cmd = 22; p.e2.cmd = 10;
                // The 0x31 frame carries its three commands and then clears them, returning
                // pack_id to 0 and pack_len to 20.
                sendCheck.Invoke(ui.Form, null);
                f = peer.Next(0x31);
                Assert.Equal(new[] { 6, 22, 10 }, new int[] { f[5], f[6], f[8] });
                Assert.Equal(new[] { 0, 0, 0, 0, 20 }, new int[] { p.a2.cmd, p.c2.cmd, p.e2.cmd, p.pack_id, p.pack_len });
            }
        }

        [Fact]
        public void UpgradeCutsTheImageIn50BytePacketsMarkingTheLast()
        {
            using (var ui = new Ui())
            {
                // From 120 bytes, packet n carries bytes 50n to 50n+49, except the last, which
                // carries only 20.
                ui.Set("upgrade_data", Enumerable.Range(0, 120).Select(i => (byte)i).ToArray());
                var packets = new List<byte[]>();
                for (int n = 0; n < 3; n++)
                {
                    ui.Form.uppack_cnt = n;
                    // The packet is made, then sent on the connection, which is none here.
                    typeof(pod).GetMethod("pack_upgrade", Any).Invoke(ui.Form, null);
                    // The length at offset 3 plus the three header bytes gives the packet size: 55
                    // + 3 = 58, and 25 + 3 = 28 for the last.
                    packets.Add(ui.Form.upgrade_pack.Take(ui.Form.upgrade_pack[3] + 3).ToArray());
                }
                Assert.Equal(new[] { 58, 58, 28 }, packets.Select(f => f.Length));
                // Offset 6 marks the last packet with 0x10, offset 5 holds the packet index, and
                // the data runs from offset 7 to the byte before the last.
                Assert.Equal(new[] { 0x00, 0x00, 0x10 }, packets.Select(f => (int)f[6]));
                Assert.Equal(new[] { 0, 1, 2 }, packets.Select(f => (int)f[5]));
                Assert.Equal(Enumerable.Range(0, 120).Select(i => (byte)i), packets.SelectMany(f => f.Skip(7).Take(f.Length - 8)));
                packets.ForEach(Peer.Check);
            }
        }

        [Fact]
        public void FrameStructureIsStrippedAcrossReads()
        {
            // pack_lenth, head_lenth and end_lenth describe 8-byte frames, each keeping what is
            // left after the header and tail: 8 - 2 - 1 = 5 bytes.
            var c = new codec { pack_lenth = 8, head_lenth = 2, end_lenth = 1 };
            // Three frames: header EB 90, five stream bytes, tail 6F; read in pieces of 3, 7 and 14.
            var input = Enumerable.Range(0, 3).SelectMany(n => new byte[] { 0xEB, 0x90 }.Concat(Enumerable.Range(n * 5, 5).Select(b => (byte)b)).Concat(new byte[] { 0x6F })).ToArray();
            var output = new List<byte>();
            int at = 0;
            foreach (int n in new[] { 3, 7, 14 })
            {
                // The 3-byte read ends inside the first frame and the 7-byte read inside the
                // second, so Strip must hold partial frames across calls to output bytes 0 to 14
                // in order.
                c.Strip(input.Skip(at).ToArray(), n, output);
                at += n;
            }
            Assert.Equal(Enumerable.Range(0, 15).Select(b => (byte)b), output);
        }
    }
}
