using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace pod.Tests
{
    /// <summary>Drives the pod form as a user would: its controls, keys and mouse, found by name.</summary>
    class Ui : IDisposable
    {
        const BindingFlags Any = BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public;
        public readonly pod Form;

        public Ui(pod form = null)
        {
            Form = form ?? new pod();
            Form.Show();
            Pump(() => Form.Visible);
        }

        public T Get<T>(string name) { return (T)typeof(pod).GetField(name, Any).GetValue(Form); }

        public void Set(string name, object value) { typeof(pod).GetField(name, Any).SetValue(Form, value); }

        /// <summary>Brings the control's tabs to the front, as a user would, so it can be used.</summary>
        public T Show<T>(string name) where T : Control
        {
            var c = Get<T>(name);
            for (Control p = c; p != null; p = p.Parent)
                if (p is TabPage page && page.Parent is TabControl tabs) tabs.SelectedTab = page;
            Application.DoEvents();
            return c;
        }

        public void Click(string name) { Show<Button>(name).PerformClick(); Application.DoEvents(); }

        public void Raise(Control c, string on, EventArgs e) { typeof(Control).GetMethod(on, Any).Invoke(c, new object[] { e }); }

        public void Key(Keys key, bool down = true) { Raise(Form, down ? "OnKeyDown" : "OnKeyUp", new KeyEventArgs(key)); }

        public static bool Pump(Func<bool> until, int ms = 3000)
        {
            var end = DateTime.Now.AddMilliseconds(ms);
            bool done;
            while (!(done = until()) && DateTime.Now < end) { Application.DoEvents(); Thread.Sleep(5); }
            return done;
        }

        /// <summary>Connects over UDP multicast to the test's peer.</summary>
        public void ConnectUdp(Peer peer)
        {
            Show<TabControl>("tc_control").SelectedIndex = 1;
            Get<TextBox>("tb_udp_mul_ip").Text = Peer.Group;
            Get<TextBox>("tb_udp_mul_con_port").Text = Peer.ControlPort.ToString();
            Get<TextBox>("tb_udp_mul_tel_port").Text = Peer.TelemetryPort.ToString();
            Click("bt_serial");
        }

        /// <summary>Types the password that pod.cs holds and presses the button, showing the parameter tab.</summary>
        public void Unlock()
        {
            Show<TextBox>("tb_password").Text = "PASSWORD_PLACEHOLDER";
            Click("bt_open_para_set");
        }

        /// <summary>Closes the form, which saves the settings, then takes this machine's unlock back.</summary>
        public void Dispose()
        {
            if (Get<Button>("bt_serial").Text == "断开连接") Click("bt_serial");
            Form.Close();
            Application.DoEvents();
            var s = new Properties.Settings();
            s.cpuid = "";
            s.Save();
        }
    }

    /// <summary>Stands for the pod in a test: takes the frames pod sends over UDP multicast or TCP and sends it status.</summary>
    class Peer : IDisposable
    {
        public const string Group = "239.0.0.77";
        public const int ControlPort = 9111, TelemetryPort = 9112;
        readonly UdpClient control, telemetry = new UdpClient();
        readonly List<byte[]> frames = new List<byte[]>();
        TcpListener listener;
        public TcpClient Tcp;
        /// <summary>The frames that came over TCP, as wrapped: EB 90 len frame sum.</summary>
        public readonly List<byte[]> Wrapped = new List<byte[]>();

        public Peer()
        {
            control = new UdpClient(ControlPort);
            control.JoinMulticastGroup(IPAddress.Parse(Group));
            new Thread(() =>
            {
                IPEndPoint from = null;
                try { while (true) { var f = control.Receive(ref from); lock (frames) frames.Add(f); } } catch (Exception) { }
            }) { IsBackground = true }.Start();
        }

        /// <summary>Listens on the pod's network port, TCP 2000 on this machine, keeping the wrapped frames.</summary>
        public void ListenTcp()
        {
            listener = new TcpListener(IPAddress.Loopback, 2000);
            listener.Start();
            new Thread(() =>
            {
                try
                {
                    Tcp = listener.AcceptTcpClient();
                    var s = Tcp.GetStream();
                    var got = new List<byte>();
                    var buf = new byte[1024];
                    int n;
                    while ((n = s.Read(buf, 0, buf.Length)) > 0)
                        for (got.AddRange(buf.Take(n)); got.Count > 2 && got.Count >= got[2] + 4; got.RemoveRange(0, got[2] + 4))
                            lock (frames)
                            {
                                Wrapped.Add(got.Take(got[2] + 4).ToArray());
                                frames.Add(got.Skip(3).Take(got[2]).ToArray());
                            }
                }
                catch (Exception) { }
            }) { IsBackground = true }.Start();
        }

        /// <summary>Waits for the next frame whose id is given, skipping others, and checks its length and checksum.</summary>
        public byte[] Next(byte id, int ms = 3000)
        {
            byte[] found = null;
            Ui.Pump(() =>
            {
                lock (frames)
                {
                    int i = frames.FindIndex(f => f.Length > 4 && f[4] == id);
                    if (i < 0) { frames.Clear(); return false; }
                    found = frames[i];
                    frames.RemoveRange(0, i + 1);
                    return true;
                }
            }, ms);
            Assert.True(found != null, "no frame 0x" + id.ToString("X2"));
            Check(found);
            return found;
        }

        public void Clear() { Thread.Sleep(100); lock (frames) frames.Clear(); }

        public static void Check(byte[] f)
        {
            Assert.Equal(new byte[] { 0x55, 0xAA, 0xDC }, f.Take(3));
            Assert.Equal(f.Length - 3, f[3] & 0x3F);
            byte x = 0;
            for (int i = 3; i < f.Length - 1; i++) x ^= f[i];
            Assert.Equal(x, f[f.Length - 1]);
        }

        public void Send(byte[] f) { telemetry.Send(f, f.Length, new IPEndPoint(IPAddress.Parse(Group), TelemetryPort)); }

        public void Dispose()
        {
            control.Close();
            telemetry.Close();
            if (Tcp != null) Tcp.Close();
            if (listener != null) listener.Stop();
        }
    }
}

namespace pod.Tests
{
    /// <summary>Closes the modal dialogs that a click opens, keeping their titles and messages.</summary>
    class Dialogs : IDisposable
    {
        readonly System.Windows.Forms.Timer t = new System.Windows.Forms.Timer { Interval = 50 };
        public readonly List<string> Messages = new List<string>();
        public Func<Form, bool> Answer = f => { f.Close(); return true; };

        public Dialogs()
        {
            t.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().Reverse().ToArray())
                    if (f.Modal && f.Visible)
                    {
                        var m = f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance);
                        Messages.Add(m == null ? f.Text : (string)m.GetValue(f));
                        f.BeginInvoke(new MethodInvoker(() => Answer(f)));
                        return;
                    }
            };
            t.Start();
        }

        public void Dispose() { t.Dispose(); }
    }
}
