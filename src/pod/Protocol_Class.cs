using System;

namespace pod
{
    /*
     * The pod protocol. Every frame: 55 AA DC, then byte 3 = number of bytes from byte 3 to the
     * end (low six bits), byte 4 = frame id, the payload, and last the XOR of bytes 3 to the one
     * before it. Numbers are little-endian; angles travel as degrees / 360 * 65536 in an int16.
     *
     * To the pod:
     *   0x30 Pack()      20 bytes  5 a1.state  6 a1.follow | a1.motor_power << 1
     *                              7-8 yaw, 9-10 pitch (int16): a1.angle_* when a1.state is 11,
     *                              else a1.speed_* (degrees/s * 100)
     *                              11 c1.cmd1  12 c1.speed  13 c1.video
     *                              14 e1.cmd  15 e1.parameter1  16 e1.parameter2  17 e1.video  18 0
     *   0x31 Pack2()     16 bytes  5 a2.cmd  6 c2.cmd  7 c2.para  8 e2.cmd
     *                              9-10 e2.para1  11-12 e2.para2 (int16)  13-14 0
     *   0x32 Pack3()     48 bytes  5-6 year  7 month  8 day  9 hour  10 minute  11 second  12 0
     *                              13 longitude  17 latitude  21 height  25 uav_yaw  29 uav_pitch
     *                              33 uav_roll (float32 each)  37-46 0
     *   0x33 Pack_uv()    8 bytes  5 uv.save  6 uv.protocol_type
     *   0x34 Pack_Flash() 8 bytes  5 flash.id  6 flash.data
     *   0x35 Pack_pid()  19 bytes  5 pid.save << 7 | pid.id  6 P  10 I  14 D (float32 each)
     *   0x36 Pack_X()    32 bytes  5 x.cmd (3: get ready for an upgrade)  6-30 0
     *   0x14 upgrade     5 packet number low byte  6 0x00 more to come / 0x10 last | number >> 8
     *                    7.. up to 50 bytes of the image
     * From the pod (over its network port, TCP 2000, these begin BB 6D DC):
     *   0x40 status      47 bytes  5 t1: aim_longi, 13 aim_lati (float64), 21 aim_height (float32), 25-26 0
     *                              27 f1.track_state (0 stop, 1 search, 2 track, 3 lost)
     *                              28 b1: yaw, 30 pitch (int16 angle), 32-33 0
     *                              34 d1.video (0 visible, 1 IR, 2 2K), 35 d1.zoompos (float32), 39-45 0
     *   0x14 upgrade     8 bytes   5 packet number, 6 state: 0x00 packet good, 0x10 packet bad,
     *                              0x20 done, 0x30 failed, 0x40 ready
     */
    public class Protocol_Class
    {
        public class A1 { public byte state, follow, motor_power; public short speed_yaw, speed_pitch, angle_yaw, angle_pitch; }
        public class A2 { public byte cmd; }
        public class C1 { public byte cmd1, speed, video; }
        public class C2 { public byte cmd, para; }
        public class E1 { public byte cmd, parameter1, parameter2, video; }
        public class E2 { public byte cmd; public short para1, para2; }
        public class M { public DateTime gps_time; public float longitude, latitude, height, uav_yaw, uav_pitch, uav_roll; }
        public class UV { public byte save, protocol_type; }
        public class Flash { public byte id, data; }
        public class Pid { public byte save, id; public float[] pid = new float[3]; }
        public class X { public byte cmd; }

        public class T1
        {
            public byte[] buf = new byte[22];
            public double aim_longi, aim_lati;
            public float aim_height;
            public void Pro() { aim_longi = BitConverter.ToDouble(buf, 0); aim_lati = BitConverter.ToDouble(buf, 8); aim_height = BitConverter.ToSingle(buf, 16); }
        }
        public class F1
        {
            public byte[] buf = new byte[1];
            public byte track_state;
            public void Pro() { track_state = buf[0]; }
        }
        public class B1
        {
            public byte[] buf = new byte[6];
            public float yaw_anlge, pitch_angle;
            public void Pro() { yaw_anlge = BitConverter.ToInt16(buf, 0) * 360f / 65536; pitch_angle = BitConverter.ToInt16(buf, 2) * 360f / 65536; }
        }
        public class D1
        {
            public byte[] buf = new byte[12];
            public byte video;
            public float zoompos;
            public void Pro() { video = buf[0]; zoompos = BitConverter.ToSingle(buf, 1); }
        }

        public A1 a1 = new A1();
        public A2 a2 = new A2();
        public C1 c1 = new C1();
        public C2 c2 = new C2();
        public E1 e1 = new E1();
        public E2 e2 = new E2();
        public M m = new M();
        public UV uv = new UV();
        public Flash flash = new Flash();
        public Pid pid = new Pid();
        public X x = new X();
        public T1 t1 = new T1();
        public F1 f1 = new F1();
        public B1 b1 = new B1();
        public D1 d1 = new D1();

        public byte[][] pack_buf = { new byte[20], new byte[16], new byte[48], new byte[32] };
        public int pack_id = 0;
        public int pack_len = 20;

        /// <summary>Writes the header, length and id into buf's first len bytes and its checksum.</summary>
        public static void Frame(byte[] buf, int len, byte id)
        {
            buf[0] = 0x55; buf[1] = 0xAA; buf[2] = 0xDC;
            buf[3] = (byte)(len - 3);
            buf[4] = id;
            buf[len - 1] = 0;
            for (int i = 3; i < len - 1; i++) buf[len - 1] ^= buf[i];
        }

        static void Put(byte[] buf, int at, byte[] bytes) { Buffer.BlockCopy(bytes, 0, buf, at, bytes.Length); }

        public void Pack()
        {
            byte[] b = pack_buf[0];
            Array.Clear(b, 0, 20);
            b[5] = a1.state;
            b[6] = (byte)(a1.follow | a1.motor_power << 1);
            Put(b, 7, BitConverter.GetBytes(a1.state == 11 ? a1.angle_yaw : a1.speed_yaw));
            Put(b, 9, BitConverter.GetBytes(a1.state == 11 ? a1.angle_pitch : a1.speed_pitch));
            b[11] = c1.cmd1; b[12] = c1.speed; b[13] = c1.video;
            b[14] = e1.cmd; b[15] = e1.parameter1; b[16] = e1.parameter2; b[17] = e1.video;
            Frame(b, 20, 0x30);
        }

        public void Pack2()
        {
            byte[] b = pack_buf[1];
            Array.Clear(b, 0, 16);
            b[5] = a2.cmd; b[6] = c2.cmd; b[7] = c2.para; b[8] = e2.cmd;
            Put(b, 9, BitConverter.GetBytes(e2.para1));
            Put(b, 11, BitConverter.GetBytes(e2.para2));
            Frame(b, 16, 0x31);
        }

        public void Pack3()
        {
            byte[] b = pack_buf[2];
            Array.Clear(b, 0, 48);
            Put(b, 5, BitConverter.GetBytes((ushort)m.gps_time.Year));
            b[7] = (byte)m.gps_time.Month; b[8] = (byte)m.gps_time.Day;
            b[9] = (byte)m.gps_time.Hour; b[10] = (byte)m.gps_time.Minute; b[11] = (byte)m.gps_time.Second;
            float[] f = { m.longitude, m.latitude, m.height, m.uav_yaw, m.uav_pitch, m.uav_roll };
            for (int i = 0; i < f.Length; i++) Put(b, 13 + 4 * i, BitConverter.GetBytes(f[i]));
            Frame(b, 48, 0x32);
        }

        public void Pack_uv()
        {
            pack_buf[3][5] = uv.save; pack_buf[3][6] = uv.protocol_type;
            Frame(pack_buf[3], 8, 0x33);
        }

        public void Pack_Flash()
        {
            pack_buf[3][5] = flash.id; pack_buf[3][6] = flash.data;
            Frame(pack_buf[3], 8, 0x34);
        }

        public void Pack_pid()
        {
            byte[] b = pack_buf[3];
            b[5] = (byte)(pid.save << 7 | pid.id);
            for (int i = 0; i < 3; i++) Put(b, 6 + 4 * i, BitConverter.GetBytes(pid.pid[i]));
            Frame(b, 19, 0x35);
        }

        public void Pack_X()
        {
            byte[] b = pack_buf[3];
            Array.Clear(b, 0, 32);
            b[5] = x.cmd;
            Frame(b, 32, 0x36);
        }
    }
}
