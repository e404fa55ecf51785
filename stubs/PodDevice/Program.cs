// Stand-in for the pod (the camera gimbal device), speaking Protocol_Class's protocol (its layout
// is written at the top of src/pod/Protocol_Class.cs) on this machine only:
//   mono PodDevice.exe [group] [control port] [telemetry port] [upgrade file]
//     (defaults 239.0.0.10 9001 9002 upgrade.bin) joins the group on the control port, listens on
//     TCP 127.0.0.1:2000 (frames wrapped EB 90 len ... sum; there its own frames begin BB 6D DC),
//     prints each frame it receives decoded, moves its own state by the commands and sends 0x40
//     status frames five times a second to the group's telemetry port and to the TCP client. It
//     answers the upgrade (0x14) frames and writes the received image to the upgrade file.
//   mono PodDevice.exe video PORT PACK HEAD TAIL < stream.h264
//     sends the H.264 on its input to udp://127.0.0.1:PORT as the pod's frame structure: frames of
//     PACK bytes, HEAD header bytes (EB 90, then a counter), the stream, TAIL tail bytes.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Threading;

class PodDevice
{
    readonly object gate = new object();
    float yaw, pitch, speedYaw, speedPitch, zoom = 1, zoomRate;
    byte video, lastVideo, track, follow, motor = 1;
    double lon = 116.3, lat = 39.9, height = 50;
    readonly Dictionary<int, byte[]> image = new Dictionary<int, byte[]>();
    string upgradeFile;
    UdpClient telemetry;
    IPEndPoint group;
    NetworkStream tcp;

    static void Main(string[] args)
    {
        if (args.Length == 5 && args[0] == "video") { SendVideo(int.Parse(args[1]), int.Parse(args[2]), int.Parse(args[3]), int.Parse(args[4])); return; }
        new PodDevice().Run(args.Length > 0 ? args[0] : "239.0.0.10", args.Length > 1 ? int.Parse(args[1]) : 9001,
                            args.Length > 2 ? int.Parse(args[2]) : 9002, args.Length > 3 ? args[3] : "upgrade.bin");
    }

    void Run(string groupAddress, int controlPort, int telemetryPort, string file)
    {
        upgradeFile = file;
        group = new IPEndPoint(IPAddress.Parse(groupAddress), telemetryPort);
        telemetry = new UdpClient();
        var control = new UdpClient(controlPort);
        control.JoinMulticastGroup(IPAddress.Parse(groupAddress));
        new Thread(() => { var p = new Parser(this); IPEndPoint from = null; while (true) p.Add(control.Receive(ref from)); }) { IsBackground = true }.Start();
        var listener = new TcpListener(IPAddress.Loopback, 2000);
        listener.Start();
        new Thread(() => { while (true) Serve(listener.AcceptTcpClient()); }) { IsBackground = true }.Start();
        Console.WriteLine("pod stand-in: control {0}:{1}, telemetry {0}:{2}, tcp 127.0.0.1:2000", groupAddress, controlPort, telemetryPort);
        for (int tick = 0; ; tick++)
        {
            Thread.Sleep(100);
            lock (gate)
            {
                yaw = (yaw + speedYaw / 10 + 540) % 360 - 180;
                pitch = Math.Max(-120, Math.Min(90, pitch + speedPitch / 10));
                zoom = Math.Max(1, Math.Min(30, zoom + zoomRate / 10));
                if (track == 1 && tick % 5 == 0) track = 2;
                if (tick % 2 == 0) Send(Status());
            }
        }
    }

    void Serve(TcpClient client)
    {
        lock (gate) tcp = client.GetStream();
        var p = new Parser(this);
        var wrapped = new List<byte>();
        var buf = new byte[256];
        int n;
        try
        {
            while ((n = client.GetStream().Read(buf, 0, buf.Length)) > 0)
                for (int i = 0; i < n; i++)
                {
                    wrapped.Add(buf[i]);
                    if (wrapped.Count == 1 && wrapped[0] != 0xEB || wrapped.Count == 2 && wrapped[1] != 0x90) { wrapped.Clear(); continue; }
                    if (wrapped.Count < 3 || wrapped.Count < wrapped[2] + 4) continue;
                    int sum = 0;
                    for (int k = 3; k < wrapped.Count - 1; k++) sum += wrapped[k];
                    if ((byte)sum == wrapped[wrapped.Count - 1]) p.Add(wrapped.GetRange(3, wrapped[2]).ToArray());
                    else Console.WriteLine("tcp: bad sum, dropped");
                    wrapped.Clear();
                }
        }
        catch (IOException) { }
        lock (gate) tcp = null;
    }

    /// <summary>Finds 55 AA DC frames in what arrives, checks them and hands them on.</summary>
    class Parser
    {
        readonly PodDevice pod;
        readonly List<byte> frame = new List<byte>();
        public Parser(PodDevice pod) { this.pod = pod; }

        public void Add(byte[] data)
        {
            foreach (byte b in data)
            {
                frame.Add(b);
                int n = frame.Count;
                if (n <= 3 && b != new byte[] { 0x55, 0xAA, 0xDC }[n - 1]) { frame.Clear(); if (b == 0x55) frame.Add(b); continue; }
                if (n < 5 || n < (frame[3] & 0x3F) + 3) continue;
                byte x = 0;
                for (int i = 3; i < n - 1; i++) x ^= frame[i];
                lock (pod.gate) pod.Frame(frame.ToArray(), x == frame[n - 1]);
                frame.Clear();
            }
        }
    }

    static short I16(byte[] f, int at) { return BitConverter.ToInt16(f, at); }
    static float Deg(short angle) { return angle * 360f / 65536; }
    static short Angle(float deg) { return (short)(deg / 360 * 65536); }

    void Frame(byte[] f, bool good)
    {
        string hex = BitConverter.ToString(f).Replace('-', ' ');
        if (!good)
        {
            Console.WriteLine("bad checksum: " + hex);
            if (f[4] == 0x14) Send(Upgrade(f[5], 0x10));
            return;
        }
        switch (f[4])
        {
            case 0x30:
                byte state = f[5];
                string what = state == 1 ? "move" : state == 11 ? "set angle" : state == 0 ? "motor power" : state == 3 ? "yaw follow on"
                    : state == 10 ? "yaw follow off" : state == 4 ? "go to zero" : state == 6 ? "tracking" : state == 15 ? "keep" : "state " + state;
                Console.WriteLine("0x30 {0}: follow={1} motor={2} yaw={3} pitch={4} cmd1={5} speed={6} video={7} e1.cmd={8} p1={9} p2={10} e1.video={11}",
                    what, f[6] & 1, f[6] >> 1 & 1, I16(f, 7), I16(f, 9), f[11], f[12], f[13], f[14], f[15], f[16], f[17]);
                if (state == 1) { speedYaw = I16(f, 7) / 100f; speedPitch = I16(f, 9) / 100f; }
                if (state == 11) { yaw = Deg(I16(f, 7)); pitch = Deg(I16(f, 9)); speedYaw = speedPitch = 0; }
                if (state == 4) { yaw = pitch = speedYaw = speedPitch = 0; }
                if (state == 0) motor = (byte)(f[6] >> 1 & 1);
                if (state == 3 || state == 10) follow = (byte)(state == 3 ? 1 : 0);
                if (state == 6 && (f[14] == 3 || f[14] == 2)) track = 2;
                if (f[14] == 1) track = 0;
                if (f[11] == 9 || f[11] == 8) zoomRate = (f[11] == 9 ? 1 : -1) * Math.Max((int)f[12], 1);
                if (f[11] == 0) zoomRate = 0;
                if (f[13] != 0 && f[13] != lastVideo) video = new byte[] { 0, 0, 1, 0, 1, 2 }[Math.Min((int)f[13], 5)];
                lastVideo = f[13];
                break;
            case 0x31:
                Console.WriteLine("0x31 a2.cmd={0} c2.cmd={1} c2.para={2} e2.cmd={3} point=({4},{5})", f[5], f[6], f[7], f[8], I16(f, 9), I16(f, 11));
                if (f[8] == 10) track = 1;
                break;
            case 0x32:
                Console.WriteLine("0x32 ahrs: {0:D4}-{1:D2}-{2:D2} {3:D2}:{4:D2}:{5:D2} lon={6} lat={7} height={8} uav yaw={9} pitch={10} roll={11}",
                    BitConverter.ToUInt16(f, 5), f[7], f[8], f[9], f[10], f[11], BitConverter.ToSingle(f, 13), BitConverter.ToSingle(f, 17),
                    BitConverter.ToSingle(f, 21), BitConverter.ToSingle(f, 25), BitConverter.ToSingle(f, 29), BitConverter.ToSingle(f, 33));
                lon = BitConverter.ToSingle(f, 13); lat = BitConverter.ToSingle(f, 17); height = BitConverter.ToSingle(f, 21);
                break;
            case 0x33: Console.WriteLine("0x33 serial pass-through: save={0} type={1}", f[5], f[6]); break;
            case 0x34: Console.WriteLine("0x34 flash: id={0:X2} data={1:X2}", f[5], f[6]); break;
            case 0x35:
                Console.WriteLine("0x35 pid: save={0} id={1} P={2} I={3} D={4}", f[5] >> 7, f[5] & 0x7F,
                    BitConverter.ToSingle(f, 6), BitConverter.ToSingle(f, 10), BitConverter.ToSingle(f, 14));
                break;
            case 0x36:
                Console.WriteLine("0x36 cmd={0}", f[5]);
                if (f[5] == 3) { image.Clear(); Send(Upgrade(0, 0x40)); }
                break;
            case 0x14:
                int number = f[5] | (f[6] & 0x0F) << 8;
                image[number] = new ArraySegment<byte>(f, 7, f.Length - 8).ToArray();
                Console.WriteLine("0x14 upgrade packet {0}: {1} bytes{2}", number, f.Length - 8, (f[6] & 0xF0) == 0x10 ? ", last" : "");
                if ((f[6] & 0xF0) != 0x10) { Send(Upgrade(f[5], 0x00)); break; }
                using (var file = File.Create(upgradeFile))
                    for (int i = 0; i <= number; i++) file.Write(image[i], 0, image[i].Length);
                Console.WriteLine("upgrade image written to " + upgradeFile);
                Send(Upgrade(f[5], 0x20));
                break;
            default: Console.WriteLine("0x{0:X2}: {1}", f[4], hex); break;
        }
    }

    static byte[] Frame(byte[] f, byte id)
    {
        f[0] = 0x55; f[1] = 0xAA; f[2] = 0xDC; f[3] = (byte)(f.Length - 3); f[4] = id;
        for (int i = 3; i < f.Length - 1; i++) f[f.Length - 1] ^= f[i];
        return f;
    }

    static byte[] Upgrade(byte number, byte state) { return Frame(new byte[] { 0, 0, 0, 0, 0, number, state, 0 }, 0x14); }

    byte[] Status()
    {
        var f = new byte[47];
        // The target lies a kilometre away along the line of sight.
        double ground = 1000 * Math.Cos(pitch * Math.PI / 180);
        BitConverter.GetBytes(lon + ground * Math.Sin(yaw * Math.PI / 180) / 111320 / Math.Cos(lat * Math.PI / 180)).CopyTo(f, 5);
        BitConverter.GetBytes(lat + ground * Math.Cos(yaw * Math.PI / 180) / 111320).CopyTo(f, 13);
        BitConverter.GetBytes((float)(height + 1000 * Math.Sin(pitch * Math.PI / 180))).CopyTo(f, 21);
        f[27] = track;
        BitConverter.GetBytes(Angle(yaw)).CopyTo(f, 28);
        BitConverter.GetBytes(Angle(pitch)).CopyTo(f, 30);
        f[34] = video;
        BitConverter.GetBytes(zoom).CopyTo(f, 35);
        return Frame(f, 0x40);
    }

    void Send(byte[] f)
    {
        telemetry.Send(f, f.Length, group);
        if (tcp == null) return;
        var w = new byte[f.Length + 4];
        w[0] = 0xEB; w[1] = 0x90; w[2] = (byte)f.Length;
        f.CopyTo(w, 3);
        w[3] = 0xBB; w[4] = 0x6D;
        int sum = 0;
        for (int i = 3; i < w.Length - 1; i++) sum += w[i];
        w[w.Length - 1] = (byte)sum;
        try { tcp.Write(w, 0, w.Length); } catch (IOException) { tcp = null; }
    }

    static void SendVideo(int port, int pack, int head, int tail)
    {
        var udp = new UdpClient();
        var to = new IPEndPoint(IPAddress.Loopback, port);
        var input = Console.OpenStandardInput();
        var frame = new byte[pack];
        for (int count = 0; ; count++)
        {
            int got = 0, n;
            while (got < pack - head - tail && (n = input.Read(frame, head + got, pack - head - tail - got)) > 0) got += n;
            if (got == 0) return;
            Array.Clear(frame, head + got, pack - head - got);
            frame[0] = 0xEB; if (head > 1) frame[1] = 0x90; if (head > 2) frame[2] = (byte)count;
            udp.Send(frame, pack, to);
            if (count % 8 == 7) Thread.Sleep(1);
        }
    }
}
