/*
 * Runs a Windows Forms control station for a gimbal camera pod. It opens one link (serial port,
 * UDP multicast or TCP), turns button, key, mouse, wheel and joystick input into command fields on
 * a shared Protocol_Class object, and sends the frames through send_check and send_disp. Bytes
 * arriving on any link are appended to a buffer and cut into frames by Pro_rx_data, which copies
 * telemetry into the protocol object for the status labels or records firmware-upgrade replies. A
 * 50 ms timer polls the joystick, repeats mouse steering, ends wheel zoom, sends a keep-alive and
 * times out upgrade packets. Video is drawn on an SDL surface fed by a USB capture device or a
 * network stream, and the layout is rescaled proportionally when the form is resized.
 */
using System;
using System.IO;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.IO.Ports;
using System.Threading;
using System.Collections.Generic;
using System.Windows.Forms;
using SharpDX.DirectInput;
using System.Timers;
using DirectShowLib;
using System.Runtime.InteropServices;
using System.Drawing;
using FFmpeg.AutoGen;
using System.Management;


namespace pod
{
    /// <summary>
    /// Main form. Its UI thread, the serial event thread, the UDP/TCP receive threads, the
    /// System.Timers thread pool and short helper threads all read and write the same protocol
    /// object and buffers, so UI updates from non-UI threads go through Invoke.
    /// </summary>
    public class pod : Form
    {
        /// <summary>
        /// Layout snapshot keyed by control Name, filled once by GetAllInitInfo as
        /// "centerX,centerY,width,height,fontSize" strings and read back by ControlsChange on every
        /// resize.
        /// </summary>
        Dictionary<string, string> controlInfo = new Dictionary<string, string>();
        AutoSize form_autosize = new AutoSize();
        private double formWidth;
        private double formHeight;
        private double scaleX;
        private double scaleY; 
        /// <summary>
        /// Receive buffer shared by the serial handler and the UDP thread; Pro_rx_data consumes it
        /// from the front one byte at a time.
        /// </summary>
        private List<byte> buffer = new List<byte>(4096);
        private byte[] cmd_received = new byte[45];
        private StringBuilder builder = new StringBuilder();
        private byte[] cmd_send = new byte[45];
        private Rx_Class rx_class = new Rx_Class();
        /// <summary>
        /// Handshake with the serial DataReceived handler: comListening is true while the handler
        /// runs, and comclosing tells it to stop early so the port can be closed without a handler
        /// still inside Read or Invoke.
        /// </summary>
        bool comListening = false;
        bool comclosing = false;
        /// <summary>
        /// Fires every 50 ms on a thread-pool thread; enabled only while a link is connected, so
        /// joystick polling, keep-alive and upgrade timeouts all stop when disconnected.
        /// </summary>
        System.Timers.Timer pTimer = new System.Timers.Timer(50);
        /// <summary>
        /// Local toggle for the T key: 0 means the next press starts tracking, 1 means it stops
        /// tracking. It does not follow the tracking state reported by the pod.
        /// </summary>
        Byte track_state = 0;
        Protocol_Class protocol = new Protocol_Class();
        Joystick curJoystick;
        DeviceType joystick_type;
        bool isGetJoystick = false;
        /// <summary>
        /// Last yaw/pitch speeds sent from the joystick; a new speed frame is sent only when the
        /// stick value differs from these.
        /// </summary>
        Single[] joy_speed = new Single[3];
        /// <summary>
        /// Last seen state of each joystick button, indexed by the button chosen in the mapping
        /// combo boxes, so actions fire on edges rather than on every poll.
        /// </summary>
        Boolean[] joy_button = new Boolean[10];
        global::pod.Properties.Settings settings = new global::pod.Properties.Settings();
        /// <summary>
        /// Wheel-zoom countdown: 0 means idle, 1 is set by a wheel step, and the timer counts it up
        /// and sends a zoom stop once it passes 4.
        /// </summary>
        int mousewheel_zoom = 0;
        /// <summary>
        /// Screen size captured in the constructor; Ctrl+mouse steering measures the cursor offset
        /// from the screen centre using these.
        /// </summary>
        int width1,height1;
        string strCpuID=null;

        /// <summary>
        /// Counts 50 ms timer ticks since the last frame was sent; send_check and several timer
        /// branches reset it, so the periodic keep-alive only goes out when nothing else has been
        /// sent for about a second.
        /// </summary>
        UInt32 time_cnt = 0;
        /// <summary>
        /// Which link is in use; the values match the tc_control tab index order used in
        /// bt_serial_Click (serial 0, UDP 1, TCP 2), plus Unconnected.
        /// </summary>
        enum Control_Method { Unconnected = 0, Serial, UDP_Mul, tcp_hi };
        enum Run_Video { Unopened = 0, net, usb };
        /// <summary>
        /// Current link state. send_disp dispatches on it and bt_serial_Click uses it as a
        /// connect/disconnect state machine.
        /// </summary>
        Control_Method serial_state = Control_Method.Unconnected;
        /// <summary>
        /// Separate buffer and parser state for the TCP link, whose receive thread would otherwise
        /// race the shared ones.
        /// </summary>
        private List<byte> hi_tcp_buffer = new List<byte>(4096);
        Rx_Class hi_tcp_rx_class = new Rx_Class();
        Thread thr_udp_recv;
        UdpClient udpcSend;
        UdpClient udpcRecv;
        TcpClient hi_tcpClient;
        TcpListener hi_tcplistener;
        Thread thr_hi_tcp_recv;
        /// <summary>
        /// Ctrl+mouse steering state: 1 while Ctrl is held (timer sends cursor-based speeds), 2
        /// after release (timer sends one zero-speed frame and returns to 0).
        /// </summary>
        int mouse_ctrl_move = 0;
        /// <summary>
        /// Set to 1 by most handled keys in pod_KeyDown and cleared on any key release, so held-key
        /// auto-repeat does not resend the command.
        /// </summary>
        int iskeydown;
        Run_Video video_state = Run_Video.Unopened;

        /// <summary>
        /// Parser state for one incoming byte stream: how many header bytes have matched, whether
        /// the full header has been seen, and the frame being assembled in pack.
        /// </summary>
        private class Rx_Class
        {
            /// <summary>
            /// Expected 3-byte frame header. Hi_TCP_RecvThread overwrites the first two bytes for
            /// its own instance, leaving the third byte shared with the serial/UDP format.
            /// </summary>
            public Byte[] head_buf = new Byte[3] { 0x55, 0xAA, 0xDC };
            public Byte cmd_send_cnt,
                        head_cnt,
                        head_ok,
                        pack_cnt;
            /// <summary>
            /// Holds one frame including its header. The length byte keeps only 6 bits, so a frame
            /// is at most 3 + 63 = 66 bytes and fits in the 100 entries.
            /// </summary>
            public byte[] pack = new byte[100];
            public Rx_Class()
            {
                cmd_send_cnt = 0;
                head_cnt = 0;
                head_ok = 0;
                pack_cnt = 0;
            }
        };

        private tstRtmp rtmp = new tstRtmp(); 
        private SDLHelper sdlVideo = new SDLHelper();
        public DsDevice[] devices;
        private Thread thPlayer;
        private Bitmap bitmap;
        private codec codec1;
        private usbcam usbcam1;
        private bool CanRun;
        private Thread threadUpgrade;
        private System.ComponentModel.IContainer components = null;

        #region     ================ 变量声明    ================
        private Button bt_serial;
        private GroupBox groupBox1;
        private Label label1;
        private GroupBox groupBox2;
        private ComboBox cb_com;
        private Label label2;
        private ComboBox cb_bps;
        private Button bt_pod_protect;
        private Button bt_pod_offset;
        private Button bt_pod_right;
        private Button bt_pod_down;
        private Button bt_pod_left;
        private Button bt_pod_up;
        private Button bt_pod_calib_gyro;
        private NumericUpDown num_speed;
        private Label label3;
        private Button bt_pod_stop;
        private GroupBox groupBox3;
        private Button bt_track_start;
        private Button bt_track_stop;
        private ComboBox cb_track_size;
        private Label label4;
        private ComboBox cb_imag_sw;
        private Label label5;
        private Button bt_kj_zoom_far;
        private Button bt_kj_zoom_near;
        private Button bt_kj_bright_light;
        private Button bt_kj_bright_dark;
        private Button bt_kj_contrast_add;
        private Button bt_kj_contrast_re;
        private Label label8;
        private Label label11;
        private Button bt_kj_color_add;
        private Button bt_kj_color_re;
        private Button bt_kj_recoder;
        private Button bt_kj_photo;
        private Button bt_kj_defog;
        private ComboBox cb_ir_color;
        private Label label10;
        private Label label6;
        private Button bt_send;
        private TextBox tb_receive;
        private CheckBox cb_receive_dis;
        private SerialPort serialPort1;
        private TabControl tabControl1;
        private TabPage tabPage1;
        private NumericUpDown num_track_sec_speed;
        private Button bt_ir_correct;
        private TabPage tabPage3;
        private Button bt_pod_goto_zero;

        private Button bt_pod_motor_power;
        private Button bt_pod_yaw_follow;
        private Button bt_pod_set_angle;
        private NumericUpDown num_pod_pitch_angle;
        private NumericUpDown num_pod_yaw_angle;
        private Label label9;
        private Button bt_pod_save;
        private TabPage tabPage2;
        private GroupBox groupBox4;
        private Button bt_pod_yaw_follow_dis;
        private GroupBox groupBox5;
        private CheckBox cb_ahrs_send;
        private Label label19;
        private DateTimePicker dt_ahrs_time;
        private NumericUpDown num_ahrs_height;
        private Label label18;
        private NumericUpDown num_ahrs_latitude;
        private NumericUpDown num_ahrx_longitude;
        private Label label17;
        private Label label16;
        private Button bt_uart_pass;
        private GroupBox groupBox6;
        private Label label21;
        private Label label20;
        private TextBox tb_flash_data;
        private TextBox tb_flash_id;
        private GroupBox groupBox7;
        private Label label22;
        private Button bt_pid_set;
        private TextBox tb_pid_d;
        private TextBox tb_pid_i;
        private TextBox tb_pid_p;
        private Button bt_save_pid;
        private TabPage tabPage4;
        private ComboBox cb_pid_id;
        private Label label23;
        private Label label24;
        private TextBox tb_track_point_y;
        private TextBox tb_track_point_x;
        private Label label25;
        private Button bt_open_video;
        private GroupBox groupBox8;
        private Label label26;
        private Label label29;
        private Label label28;
        private Label lb_pitch_angle;
        private Label lb_yaw_angle;
        private Label lb_video;
        private Button bt_launch_height;
        private NumericUpDown num_plane_roll;
        private Label label27;
        private NumericUpDown num_plane_pitch;
        private NumericUpDown num_plane_yaw;
        private Label label35;
        private Label label36;
        private Label label34;
        private Label lb_lati;
        private Label lb_longi;
        private Label label33;
        private Label label32;
        private Label lb_track_state;
        private Label label31;
        private Label lb_height;
        private Panel panel1;
        private Button bt_auto_pid;
        private Button bt_uart_pass_IR;
        private TextBox tb_ip_video;
        private CheckBox cb_timer_cmd;
        private TabPage tabPage5;
        private GroupBox groupBox9;
        private ComboBox cb_joy_yawmode_bt;
        private ComboBox cb_joy_gohome_bt;
        private ComboBox cb_joy_video_bt;
        private ComboBox cb_joy_track_bt;
        private Label label41;
        private Label label40;
        private Label label39;
        private Label label38;
        private Label label37;
        private TabPage tabPage7;
        private GroupBox groupBox10;
        private ComboBox cb_zoom_far;
        private ComboBox cb_zoom_near;
        private Label label44;
        private Label label43;
        private CheckBox cb_joy_pitch;
        private CheckBox cb_joy_yaw;
        private Label label42; 
        private Button bt_upgrade;
        private TrackBar tb_joy_sopeed_sen;
        private Label lb_zoompos;
        private Label label46;
        private Label label45;
        private Label label14;
        private TextBox textBox1;
        private Label label12;
        private TabPage tabPage8;
        private PictureBox videoSourcePlayer;
        private Button bt_joy_connect;
        private Label label13;
        private ComboBox cb_video_device;
        private Label label7;
        private TabPage tabPage9;
        private CheckBox cb_video_struct;
        private GroupBox groupBox11;
        private TabControl tc_video;
        private TabPage tabPage6;
        private TabControl tc_control;
        private TabPage tabPage10;
        private ComboBox cb_local_ip;
        private TextBox tb_udp_mul_con_port;
        private TextBox tb_udp_mul_tel_port;
        private TextBox tb_udp_mul_ip;
        private Label label15;
        private Label label50;
        private Button bt_open_para_set;
        private TextBox tb_password;
        private TextBox tb_send;
        private GroupBox groupBox12;
        private Label label47;
        private Label label51;
        private ComboBox cb_54_lenth;
        private NumericUpDown num_54_head_len;
        private Label label52;
        private ComboBox cb_54_end;
        private Label label30;
        private NumericUpDown numericUpDown1;
        private Label label49;
        private Label label48;
        private TextBox textBox2;
        private TabControl tabControl2;
        private TabPage tabPage11;
        private Label label57;
        private Label label56;
        private Label label55;
        private Label label54;
        private TextBox tb_hi_ip;
        private Label label53;
        private BindingSource bindingSource1;
        private NumericUpDown num_zoom_speed;
        private ComboBox cbb_fuse;
        private Label label58;

        #endregion

        /// <summary>
        /// Last upgrade reply decoded by Pro_rx_data (0 to 4). The value 10 means no new reply; the
        /// upgrade thread swaps it back to 10 each time it reads it.
        /// </summary>
        public int restate = 10;
        /// <summary>
        /// Index of the 50-byte firmware chunk currently being sent.
        /// </summary>
        public int uppack_cnt = 0;
        public bool finash = false;
        public bool upgrade_start = false;
        /// <summary>
        /// Whole firmware image read from the chosen .bin file.
        /// </summary>
        byte[] upgrade_data;
        /// <summary>
        /// Reused buffer for one upgrade frame: 7 header bytes, up to 50 data bytes and one
        /// checksum byte, 58 of its 60 bytes at most.
        /// </summary>
        public byte[] upgrade_pack = new byte[60];
        int upgrade_index = 0;
        /// <summary>
        /// Counted up by the 50 ms timer while upgrade_start is true and reset whenever a chunk is
        /// sent; used as the resend timeout.
        /// </summary>
        int upgrade_timer = 0;

        /// <summary>
        /// codec1 and usbcam1 are created before InitializeComponent because sizing the form there
        /// can raise OnSizeChanged, which reads their IsRun flags. The layout snapshot is taken
        /// from Controls[0], the docked panel holding all other controls, after the designer has
        /// built it.
        /// </summary>
        public pod()
        {
            codec1 = new codec();
            usbcam1 = new usbcam();
            InitializeComponent();
            GetAllInitInfo(this.Controls[0]);
            Rectangle rect = Screen.GetBounds(this);
            width1 = rect.Width;
            height1 = rect.Height;

            // The wheel handler is attached here because the designer only wires click,
            // double-click and mouse-down on the picture box.
            videoSourcePlayer.MouseWheel += new MouseEventHandler(videoSourcePlayer_mousewheel);
        }

        /// <summary>
        /// One wheel step starts a zoom at num_zoom_speed through the same handlers as the zoom
        /// buttons; further steps are ignored until the timer has counted mousewheel_zoom past 4
        /// and sent the zoom stop. Steps with |Delta| of 2 or less start nothing but still arm the
        /// countdown.
        /// </summary>
        private void videoSourcePlayer_mousewheel(object sender, MouseEventArgs e)
        {
            if(mousewheel_zoom==0)
            {
                if (e.Delta > 2)// 如果滚轮往上滚，图片放大
                {
                    bt_kj_zoom_far_MouseDown(sender,e);
                   
                }
                else if (e.Delta < -2)// 如果滚轮往下滚，图片缩小
                {
                    bt_kj_zoom_near_MouseDown(sender, e);
                }
                mousewheel_zoom = 1;
            }
        }

        /// <summary>
        /// Fills the connection, baud, video-device and local-address lists, restores saved
        /// settings, hooks the serial and timer events, sets up SDL on the picture box and decides
        /// whether the parameter tab is shown.
        /// </summary>
        private void pod_Load(object sender, EventArgs e)
        {
            string[] ports = SerialPort.GetPortNames();
            // 使用Sort方法对SerialPort端口名进行排序，使得在ComboBox中显示的端口有序
            Array.Sort(ports);
            cb_com.Items.AddRange(ports);
            //显示成功识别的串口号的第一个,如果失败则显示NULL，表示无串口
            cb_com.SelectedIndex = cb_com.Items.Count > 0 ? 0 : -1;
            //设置默认波特率
            cb_bps.SelectedIndex = cb_bps.Items.IndexOf("115200");
            //注册事件
            serialPort1.DataReceived += new SerialDataReceivedEventHandler(serialPort_DataReceived);
            
            // AutoReset keeps the timer repeating; it is not enabled here, only when a link is
            // opened in bt_serial_Click.
            pTimer.Elapsed += new System.Timers.ElapsedEventHandler(pTimer_Elapsed);
            pTimer.AutoReset = true;

            tb_ip_video.Text = settings.tb_ip_video_text;
            tb_udp_mul_ip.Text = settings.tb_udp_mul_ip;
            tb_udp_mul_tel_port.Text = settings.tb_udp_mul_tel_port;
            tb_udp_mul_con_port.Text = settings.tb_udp_mul_con_port;

            tc_control.SelectedIndex = settings.tc_control_index;
            tc_video.SelectedIndex = settings.tc_video_index;

            // Devices are added in reverse enumeration order, so index 0 of the combo box is the
            // last DirectShow capture device; the same order is used in cb_video_device_DropDown.
            devices = DsDevice.GetDevicesOfCat(FilterCategory.VideoInputDevice);
            if (devices.Length != 0)
            {
                for (int i = devices.Length; i != 0; i--)
                {
                    cb_video_device.Items.Add(devices[i - 1].Name);
                }
                cb_video_device.SelectedIndex = 0;
            }

            // Only IPv4 addresses are listed; the first one is selected by default.
            IPHostEntry IPHost = Dns.GetHostEntry(Dns.GetHostName());
            foreach (IPAddress ip in IPHost.AddressList)
            {
                if(ip.AddressFamily == AddressFamily.InterNetwork)
                    cb_local_ip.Items.Add(ip.ToString());
            }
            cb_local_ip.SelectedIndex = 0;

            //视频通道

            sdlVideo.SDL_Init(videoSourcePlayer.Width, videoSourcePlayer.Height, videoSourcePlayer.Handle);
            // Reads the ProcessorId of the first Win32_Processor instance only; the loop breaks
            // after one item.
            ManagementClass mc = new ManagementClass("Win32_Processor");
            ManagementObjectCollection moc = mc.GetInstances();
            foreach (ManagementObject mo in moc)
            {
                strCpuID = mo.Properties["ProcessorId"].Value.ToString();
                break;
            }

            // TabPages[3] is the parameter tab (tabPage2, after connection, common control and
            // joystick tabs). It stays hidden unless the saved cpuid equals this machine's id,
            // which bt_open_para_set_Click stores.
            if(!string.Equals(settings.cpuid,strCpuID)) tabControl1.TabPages[3].Parent = null;
        }

        /// <summary>
        /// Saves the UI settings first, then shuts down the link that is open and the video
        /// decoder.
        /// </summary>
        private void pod_FormClosing(object sender, FormClosingEventArgs e)
        {
            //保存配置
            settings.tb_ip_video_text = tb_ip_video.Text;
            settings.tb_udp_mul_ip = tb_udp_mul_ip.Text;
            settings.tb_udp_mul_tel_port = tb_udp_mul_tel_port.Text;
            settings.tb_udp_mul_con_port = tb_udp_mul_con_port.Text;
            settings.tc_control_index = tc_control.SelectedIndex;
            settings.tc_video_index = tc_video.SelectedIndex;
            settings.Save();

            // 关闭串口
            comclosing = true;
            while (comListening) Application.DoEvents();
            // The wait above pumps messages because the DataReceived handler may be blocked in
            // Invoke onto this UI thread; a plain busy wait would leave both threads waiting on
            // each other.
            serialPort1.Close();
            comclosing = false;
            Thread.Sleep(10);

            if (serial_state == Control_Method.UDP_Mul)
            {
                // Aborting the receive thread and closing the clients ends the blocking Receive in
                // UDP_Mul_RecvThread.
                thr_udp_recv.Abort();
                udpcRecv.Close();
                udpcSend.Close();
                Thread.Sleep(100);
            }
            if (serial_state == Control_Method.tcp_hi) hi_tcpClient.Close();


            pTimer.Enabled = false;
            CloseCurrentVideoSource();
            codec1.Stop();
        }

        private void pod_SizeChanged(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Records the centre, size and font size of every named control, recursing into containers
        /// but not into UserControls. Dictionary.Add throws if two controls share a Name. The
        /// container whose parent is the form supplies the reference width and height.
        /// </summary>
        protected void GetAllInitInfo(Control CrlContainer)
        {
            if (CrlContainer.Parent == this)
            {
               formWidth = Convert.ToDouble(CrlContainer.Width);//窗体的宽度
                 formHeight = Convert.ToDouble(CrlContainer.Height);//窗体的高度
             }
             foreach (Control Crtl in CrlContainer.Controls)
            {
             if (Crtl.Name.Trim() != "") controlInfo.Add(Crtl.Name, Convert.ToString(Crtl.Left + Crtl.Width / 2) + "," + Convert.ToString(Crtl.Top+Crtl.Height / 2) + "," +Convert.ToString(Crtl.Width)+"," + Convert.ToString(Crtl.Height) + "," + Convert.ToString(Crtl.Font.Size));
                if (!(Crtl is UserControl) && Crtl.Controls.Count > 0) GetAllInitInfo(Crtl);
             }
        }
         /// <summary>
         /// Scale factors are the current container size divided by the size saved in
         /// GetAllInitInfo; for example a panel grown from 1884 to 2826 wide gives scaleX 1.5.
         /// </summary>
         private void ControlsChangeInit(Control CrlContainer)
        {
             scaleX = Convert.ToDouble(CrlContainer.Width) / formWidth;
            scaleY = Convert.ToDouble(CrlContainer.Height) / formHeight;
         }
        /// <summary>
        /// Places each named control so its centre scales with the container. Example with scaleX
        /// 1.5: a control saved with centre x 100 and width 40 becomes width 60 and Left 150 - 30 =
        /// 120. Fonts scale by the smaller factor so text never outgrows either axis. Controls
        /// without a name, and everything inside them, are left untouched.
        /// </summary>
        private void ControlsChange(Control CrlContainer)
        {
            double[] ctP = new double[5];
           foreach (Control Crtl in CrlContainer.Controls)
           {
             if (Crtl.Name.Trim() != "")
             {
                if (!(Crtl is UserControl) && Crtl.Controls.Count > 0) ControlsChange(Crtl);
                  string[] strArray = controlInfo[Crtl.Name].Split(new char[] { ',' });
                  for (int i = 0; i < 5; i++)
                 {
                     ctP[i] = Convert.ToDouble(strArray[i]);
                 }
                        double widthRadio = ctP[2] * scaleX;
                        double heightRadio = ctP[3] * scaleY;
                       Crtl.Left = Convert.ToInt32(ctP[0] * scaleX - widthRadio / 2);
                       Crtl.Top = Convert.ToInt32(ctP[1] * scaleY - heightRadio / 2);
                       Crtl.Width = Convert.ToInt32(widthRadio);
                       Crtl.Height = Convert.ToInt32(heightRadio);
                       Crtl.Font = new System.Drawing.Font(Crtl.Font.Name, float.Parse((ctP[4] * Math.Min(scaleX, scaleY)).ToString()));
             }
         }
        }

        /// <summary>
        /// Decoders are paused while the layout changes and SDL is re-initialised at the picture
        /// box's new size, then resumed; controlInfo is empty during InitializeComponent, so no
        /// rescale happens before the snapshot exists.
        /// </summary>
        protected override void OnSizeChanged(System.EventArgs e)
        {
            if (codec1.IsRun) codec1.Pause();
            if (usbcam1.IsRun) usbcam1.Pause();
            base.OnSizeChanged(e);
            if (controlInfo.Count > 0)

             {     
                 ControlsChangeInit(this.Controls[0]);

                // A zero factor would collapse every control to size 0, so rescaling is skipped
                // then.
                if (scaleX != 0 && scaleY != 0) ControlsChange(this.Controls[0]);
              }

            sdlVideo.SDL_Init(videoSourcePlayer.Width, videoSourcePlayer.Height, videoSourcePlayer.Handle);
            if (codec1.IsRun) codec1.GoOn();
            if (usbcam1.IsRun) usbcam1.GoOn();
        }

        /// <summary>
        /// Timer tick, about every 50 ms on a thread-pool thread. In order: joystick polling,
        /// optional AHRS frame, Ctrl+mouse steering, wheel-zoom stop, keep-alive frame, and
        /// resetting the video button text when a decoder has stopped on its own.
        /// </summary>
        private void pTimer_Elapsed(object send, System.Timers.ElapsedEventArgs e)
        {
            time_cnt++;
            if (upgrade_start) upgrade_timer++;

            if(isGetJoystick)
            {
                float speed_yaw, speed_pitch;
                JoystickState state = curJoystick.GetCurrentState();
                // DirectInput axes are read as 0..65535, so this maps X to about -1..+1; Y is
                // negated so pushing the stick forward gives positive pitch.
                speed_yaw = ((state.X - 32767) * 1.0f / 32767);
                speed_pitch = -((state.Y - 32767) * 1.0f / 32767);

                if (cb_joy_yaw.Checked) speed_yaw = -speed_yaw;
                if (cb_joy_pitch.Checked) speed_pitch = -speed_pitch;
                // Cubing keeps the sign and softens the centre, then the trackbar (0..40, default
                // 20) scales it. Example: X = 49151 gives 0.5, cubed 0.125, times 20 = 2.5, later
                // sent as 250.
                speed_yaw = speed_yaw * speed_yaw* speed_yaw * tb_joy_sopeed_sen.Value;
                speed_pitch = speed_pitch * speed_pitch * speed_pitch * tb_joy_sopeed_sen.Value;
               
                // With video 0 or 2 reported by the pod (shown as visible and 2K) the speed is
                // divided by the reported zoom, so at 5x the same stick deflection turns five
                // times slower.
                if ((protocol.c1.video == 0 || protocol.c1.video == 2) && protocol.d1.zoompos != 0)
                {
                    speed_yaw /= protocol.d1.zoompos;
                    speed_pitch /= protocol.d1.zoompos;
                }
                
                // Dead band applied after scaling and zoom division, so values under 0.07 become
                // exactly 0 and do not trigger resends.
                if (Math.Abs(speed_yaw) < 0.07) speed_yaw = 0;
                if (Math.Abs(speed_pitch) < 0.07) speed_pitch = 0;

                // The else-if chain handles at most one input per tick: track button, then hat,
                // then zoom buttons, then video button, and only when none changed the stick
                // speed.
                if (state.Buttons[cb_joy_track_bt.SelectedIndex] != joy_button[cb_joy_track_bt.SelectedIndex])
                {
                    joy_button[cb_joy_track_bt.SelectedIndex] = state.Buttons[cb_joy_track_bt.SelectedIndex];
                    // Acts on release. If the pod reports stopped or searching (track_state 0 or
                    // 1) it starts tracking (e1.cmd 3, state 6); if tracking or lost it stops
                    // (e1.cmd 1, state 1).
                    if (joy_button[cb_joy_track_bt.SelectedIndex]==false)
                    {
                        if(protocol.f1.track_state<2)
                        {
                            protocol.e1.cmd = 3;
                            protocol.a1.state = 6;
                            protocol.pack_id = 0;
                            protocol.pack_len = 20;
                        }
                        else 
                        {
                            protocol.e1.cmd =1;
                            protocol.a1.state = 1;
                            protocol.pack_id = 0;
                            protocol.pack_len = 20;
                        }
                        send_check();
                    }
                }
                else if (state.PointOfViewControllers[0] != -1)
                {
                    // Hat positions are in hundredths of a degree (0 up, 9000 right, 18000 down,
                    // 27000 left); each tick the hat is held sends one tracking-box nudge.
                    // Diagonals fall to default and do nothing.
                    switch (state.PointOfViewControllers[0])
                    {
                        case 0: bt_track_up_Click(send, e); break;
                        case 9000: bt_track_right_Click(send, e); break;
                        case 18000: bt_track_down_Click(send, e); break;
                        case 27000: bt_track_left_Click(send, e); break;
                        default: break;
                    }
                }
                else if (state.Buttons[cb_zoom_far.SelectedIndex] != joy_button[cb_zoom_far.SelectedIndex])
                {
                    joy_button[cb_zoom_far.SelectedIndex] = state.Buttons[cb_zoom_far.SelectedIndex];
                    // Press starts zoom with cmd1 9 at speed 2; release sends cmd1 0 to stop. The
                    // near button below mirrors this with cmd1 8.
                    if (joy_button[cb_zoom_far.SelectedIndex] == true)
                    {
                        protocol.c1.speed = 2;
                        protocol.c1.cmd1 = 9;
                        protocol.pack_id = 0;
                        protocol.pack_len = 20;
                    }
                    else
                    {
                        protocol.c1.cmd1 = 0;
                        protocol.pack_id = 0;
                        protocol.pack_len = 20;
                    }
                    send_check();
                }
                else if (state.Buttons[cb_zoom_near.SelectedIndex] != joy_button[cb_zoom_near.SelectedIndex])
                {
                    joy_button[cb_zoom_near.SelectedIndex] = state.Buttons[cb_zoom_near.SelectedIndex];
                    if (joy_button[cb_zoom_near.SelectedIndex] == true)
                    {
                        protocol.c1.speed = 2;
                        protocol.c1.cmd1 = 8;
                        protocol.pack_id = 0;
                        protocol.pack_len = 20;
                    }
                    else
                    {
                        protocol.c1.cmd1 = 0;
                        protocol.pack_id = 0;
                        protocol.pack_len = 20;
                    }
                    send_check();
                }
                else if (state.Buttons[cb_joy_video_bt.SelectedIndex] != joy_button[cb_joy_video_bt.SelectedIndex])
                {
                    joy_button[cb_joy_video_bt.SelectedIndex] = state.Buttons[cb_joy_video_bt.SelectedIndex];
                    if (joy_button[cb_joy_video_bt.SelectedIndex])
                    {
                        // The timer runs off the UI thread, so the image-source combo is changed
                        // through Invoke; its SelectedIndexChanged handler then sends the video
                        // switch.
                        this.Invoke((MethodInvoker)(() =>
                        {
                            if (cb_imag_sw.SelectedIndex == 4) cb_imag_sw.SelectedIndex = 0;
                            else cb_imag_sw.SelectedIndex += 1;
                        }));
                        
                    }
                }
                else if (protocol.pack_id == 0 && protocol.a1.state != 6)
                {
                    // Stick speeds are sent only when idle on packet 0 and not in tracking state
                    // 6, so manual steering does not override tracking; speeds are scaled by 100
                    // into shorts.
                    if (speed_yaw != joy_speed[0] || speed_pitch != joy_speed[1])
                    {
                        protocol.a1.state = 1;
                        protocol.pack_len = 20;

                        joy_speed[0] = speed_yaw;
                        joy_speed[1] = speed_pitch;
                        protocol.a1.speed_yaw = (short)(speed_yaw * 100);
                        protocol.a1.speed_pitch = (short)(speed_pitch * 100);
                        send_check();
                    }
                }

                int speed_z = state.Z;
            }
            

           

            if (cb_ahrs_send.Checked)
            {
                // Copies the simulated aircraft position, attitude and time into the AHRS frame
                // and writes 48 bytes of it on every tick while checked, only when the serial port
                // is open, whatever link is selected.
                protocol.m.gps_time = dt_ahrs_time.Value;
                protocol.m.longitude = (float)num_ahrx_longitude.Value;
                protocol.m.latitude = (float)num_ahrs_latitude.Value;
                protocol.m.height = (float)num_ahrs_height.Value;
                protocol.m.uav_yaw = (float)num_plane_yaw.Value;
                protocol.m.uav_pitch = (float)num_plane_pitch.Value;
                protocol.m.uav_roll = (float)num_plane_roll.Value;
                protocol.Pack3();
                if (serialPort1.IsOpen) serialPort1.Write(protocol.pack_buf[2],0,48);
                time_cnt = 0;
                
            }

            if (mouse_ctrl_move == 1)
            {
                // While Ctrl is held, speeds come from the cursor offset to the screen centre
                // every 3 ticks (about 150 ms). Without zoom the maths is integer: a cursor 100 px
                // right of centre gives 100 / 30 = 3, times 100 = 300 yaw speed.
                if (time_cnt > 2)
                {
                    time_cnt = 0;
                    protocol.a1.state = 1;
                    if (protocol.d1.zoompos != 0 && protocol.d1.video == 0)
                    {
                        protocol.a1.speed_pitch = (short)(-(MousePosition.Y - height1 / 2) / protocol.d1.zoompos / 30 * 100);
                        protocol.a1.speed_yaw = (short)((MousePosition.X - width1 / 2) / protocol.d1.zoompos / 30 * 100);
                    }
                    else
                    {
                        protocol.a1.speed_pitch = (short)(-(MousePosition.Y - height1 / 2) / 30 * 100);
                        protocol.a1.speed_yaw = (short)((MousePosition.X - width1 / 2) / 30 * 100);
                    }
                    protocol.pack_id = 0;
                    protocol.pack_len = 20;
                    send_check();
                }
            }
            else if (mouse_ctrl_move == 2)
            {
                mouse_ctrl_move = 0;
                time_cnt = 0;
                protocol.a1.state = 1;
                protocol.a1.speed_pitch = 0;
                protocol.a1.speed_yaw = 0;
                protocol.pack_id = 0;
                protocol.pack_len = 20;
                send_check();
            }

            if (mousewheel_zoom != 0)
            {
                // The wheel step set this to 1; ticks raise it to 2, 3, 4, 5, and at 5 (about 200
                // ms after the step) zoom cmd1 0 is sent and the wheel is accepted again.
                mousewheel_zoom++;
                if(mousewheel_zoom>4)
                {
                    mousewheel_zoom = 0;
                    time_cnt = 0;
                    protocol.c1.cmd1 = 0;
                    protocol.pack_id = 0;
                    protocol.pack_len = 20;
                    send_check();
                }
            }

            if (cb_timer_cmd.Checked)
            {
                // Sends a fixed 7-byte frame once time_cnt passes 20 ticks (about 1 s). Because
                // every send resets time_cnt, it only goes out when no other frame was sent in
                // that time.
                if (time_cnt > 20)
                {
                    time_cnt = 0;
                    byte[] buff = new byte[] { 0x55, 0xAA, 0xDC, 0x04, 0x00, 0x00, 0x04 };
                     
                    send_disp(buff, 7);
                }
            }

            if (!codec1.IsRun && !usbcam1.IsRun && video_state != Run_Video.Unopened)
            {
                bt_open_video.Text = "打开视频";

            }

        }
        /// <summary>
        /// Sends the frame chosen by protocol.pack_id and then normalises fields: pack_id 10 sends
        /// frame 0 (20 bytes) and switches to packet 1 without sending it; pack_id 1 sends the
        /// 16-byte frame from Pack2 and returns to packet 0; any other value sends frame pack_id
        /// from Pack. The resets run after the Pack call, so the caller's values are the ones
        /// packed, and what stays in the fields is cleaned for later frames.
        /// </summary>
        private void send_check()
        {
            if (protocol.pack_id == 10)
            {
                protocol.Pack();
                send_disp(protocol.pack_buf[0], 20);

                protocol.pack_id = 1;
                protocol.pack_len = 16;
                
            }
            else if (protocol.pack_id == 1)
            {
                protocol.Pack2();
                //不允许发送设置pid
                protocol.a2.cmd = 0;
                // These commands are cleared after packing, so each set-up command in packet 1
                // goes out once instead of repeating in later frames.
                protocol.c2.cmd = 0;
                protocol.e2.cmd = 0;

                send_disp(protocol.pack_buf[protocol.pack_id], protocol.pack_len);
                protocol.pack_id = 0;
                protocol.pack_len = 20;
            }
            else
            {
                protocol.Pack();
                //只允许发送不带摄像机控制的指令
                if (protocol.a1.state != 1 && protocol.a1.state != 5 && protocol.a1.state != 7 && protocol.a1.state != 15 && protocol.a1.state != 6)
                {
                    protocol.a1.state = 15;
                }
                // Zoom in, zoom out and stop (9, 8, 0) are kept so a running zoom stays in later
                // frames until stopped; other camera commands such as photo or record go out once.
                if (protocol.c1.cmd1 != 8 && protocol.c1.cmd1 != 9 && protocol.c1.cmd1 != 0)
                {
                    protocol.c1.cmd1 = 0;
                }

                if (protocol.a1.state == 0 && protocol.a1.speed_pitch == 0 && protocol.a1.speed_yaw == 0)
                {
                    protocol.a1.state = 15;
                }
                //扩展指令不允许发送
                protocol.e1.cmd = 0;

                send_disp(protocol.pack_buf[protocol.pack_id], protocol.pack_len);

            }
            // Any send marks the link as active, which delays the keep-alive and the
            // mouse-steering repeat.
            time_cnt = 0;
        }

        /// <summary>
        /// Byte-by-byte frame parser. Until the 3 header bytes have matched in order, bytes are
        /// compared with head_buf and any mismatch restarts the match. After the header, byte 3
        /// holds a length in its low 6 bits and the frame is complete when pack_cnt - 3 equals it;
        /// for example length 25 completes after 28 bytes, which is the size of the upgrade frames
        /// built by pack_upgrade. Byte 4 is the frame type. It returns early when comclosing is set
        /// so the serial port can close.
        /// </summary>
        private void Pro_rx_data(List<byte> buffer, Rx_Class rx_class)
        {
            while (buffer.Count != 0)
            {
                if (rx_class.head_ok == 1)   // 收到帧头，帧头长度为3
                {
                    rx_class.pack[rx_class.pack_cnt] = buffer[0];
                    rx_class.pack_cnt++;

                    if (rx_class.pack_cnt < 4) // 获取长度字节
                    {
                        buffer.RemoveAt(0);
                        continue;
                    }
                    // Not complete yet: keep collecting. The complete case falls through and its
                    // last byte is removed at the bottom of the loop.
                    if ((rx_class.pack[3] & 0x3F) != rx_class.pack_cnt - 3)
                    {
                        buffer.RemoveAt(0);
                        continue;
                    }

                    // 获取完整数据包
                    rx_class.head_ok = 0;
                    rx_class.head_cnt = 0;
                    rx_class.pack_cnt = 0;

                    //保存姿态信息
                    switch (rx_class.pack[4])
                    {
                        // Telemetry frame: fixed offsets are copied into the geographic, tracking,
                        // attitude and video sub-records and decoded, then the labels are
                        // refreshed on the UI thread.
                        case 0x40:
                            Buffer.BlockCopy(rx_class.pack, 5, protocol.t1.buf, 0, 22);   //拷贝地理信息
                            Buffer.BlockCopy(rx_class.pack, 27, protocol.f1.buf, 0, 1);   //拷贝跟踪状态
                            Buffer.BlockCopy(rx_class.pack, 28, protocol.b1.buf, 0, 6);   //拷贝姿态信息
                            Buffer.BlockCopy(rx_class.pack, 34, protocol.d1.buf, 0, 12);  //拷贝视频状态
                            protocol.t1.Pro(); protocol.f1.Pro(); protocol.b1.Pro(); protocol.d1.Pro();
                            this.Invoke((MethodInvoker)(() =>
                            {
                                lb_pitch_angle.Text = protocol.b1.pitch_angle.ToString("0.##");
                                lb_yaw_angle.Text = protocol.b1.yaw_anlge.ToString("0.##");
                                switch (protocol.d1.video)
                                {
                                    case 0: lb_video.Text = "可见"; break;
                                    case 1: lb_video.Text = "红外"; break;
                                    case 2: lb_video.Text = "2K"; break;
                                }
                                lb_zoompos.Text = protocol.d1.zoompos.ToString("0.#");
                                switch (protocol.f1.track_state)
                                {
                                    case 0: lb_track_state.Text = "停止"; break;
                                    case 1: lb_track_state.Text = "搜索"; break;
                                    case 2: lb_track_state.Text = "跟踪"; break;
                                    case 3: lb_track_state.Text = "丢失"; break;
                                }
                                lb_longi.Text = protocol.t1.aim_longi.ToString("0.#######");
                                lb_lati.Text = protocol.t1.aim_lati.ToString("0.#######");
                                lb_height.Text = protocol.t1.aim_height.ToString();
                            }));

                            break;

                        // Upgrade reply: the high nibble of byte 6 becomes restate (0 to 4), which
                        // the upgrade thread polls. Codes 2 and 3 also show the result box on this
                        // receiving thread.
                        case 0x14:
                            switch (rx_class.pack[6] & 0xF0)
                            {
                                case 0x00: restate = 0; break;
                                case 0x10: restate = 1; break;
                                case 0x20: restate = 2; MessageBox.Show("升级成功"); break;
                                case 0x30: restate = 3; MessageBox.Show("升级失败"); break;
                                case 0x40: restate = 4; break;
                                default: break;
                            }

                            break;
                    }

                }
                else
                {
                    // 读取指令头符合要求
                    if (rx_class.head_buf[rx_class.head_cnt] == buffer[0])
                    {
                        rx_class.pack[rx_class.head_cnt] = buffer[0];
                        rx_class.head_cnt++;
                        rx_class.pack_cnt++;
                        if (rx_class.head_cnt == 3)
                            rx_class.head_ok = 1;
                    }
                    else
                    {
                       
                        rx_class.pack_cnt = 0;
                        rx_class.head_cnt = 0;
                    }
                }
                buffer.RemoveAt(0);
                if (comclosing) return;
            }
        }

        /// <summary>
        /// Runs on the SerialPort worker thread: drains the bytes available now, optionally echoes
        /// them as hex into tb_receive, appends them to the shared buffer and parses. comListening
        /// stays true until finally, so closing code can wait for it.
        /// </summary>
        public void serialPort_DataReceived(object sender, SerialDataReceivedEventArgs e)
        {
            if (comclosing) return;
            try
            {
                comListening = true;

                int num = serialPort1.BytesToRead;
                byte[] buff = new byte[num];

                serialPort1.Read(buff, 0, num);
                
                builder.Clear();//清除字符串构造器的内容
                                //因为要访问ui资源，所以需要使用invoke方式同步ui
                if (cb_receive_dis.Checked)
                {
                    foreach (byte b in buff)//在返回这段byte类型的数据中通过append取出存入stringbuilder
                    {
                        builder.Append(b.ToString("X2") + " ");
                    }
                    this.Invoke((EventHandler)(delegate
                    {
                        tb_receive.AppendText(builder.ToString());
                    }));
                }
                foreach (byte b in buff)
                {
                    buffer.Add(b);
                }
                Pro_rx_data(buffer, rx_class);
            }
            finally
            {
                comListening = false;
            }
        }

        /// <summary>
        /// Blocks on Receive for datagrams and feeds them to the same buffer and parser as the
        /// serial link; closing or aborting the client ends the thread through the catch.
        /// </summary>
        private void UDP_Mul_RecvThread()
        {
            IPEndPoint Remote = null;
            while (true)
            {
                try
                {
                    Byte[] recv = udpcRecv.Receive(ref Remote);
                    if (recv.Length != 0)
                    {
                        buffer.AddRange(recv);
                        Pro_rx_data(buffer, rx_class);
                    }
                }
                catch (Exception)
                {
                    return;
                }
            }
        }

        /// <summary>
        /// Connect/disconnect toggle. When unconnected, the tc_control tab picks the link: 1 UDP
        /// multicast, 0 serial, anything else TCP. When connected, the link matching serial_state
        /// is closed. The timer is enabled only after a link succeeds and disabled first on
        /// disconnect, so no timer frames go out on a closed link.
        /// </summary>
        private void bt_serial_Click(object sender, EventArgs e)
        {
            switch (serial_state)
            {
                case Control_Method.Unconnected:    //已经关闭
                    if (tc_control.SelectedIndex == 1)
                    {
                        try
                        {
                            // Telemetry arrives on the local tel port after joining the multicast
                            // group; commands go out from a separate unbound client to
                            // group:control port (see send_disp).
                            udpcRecv = new UdpClient(int.Parse(tb_udp_mul_tel_port.Text));
                            udpcRecv.EnableBroadcast = false;
                            udpcRecv.JoinMulticastGroup(IPAddress.Parse(tb_udp_mul_ip.Text));
                            IPEndPoint iep1 = new IPEndPoint(IPAddress.Parse(cb_local_ip.SelectedItem.ToString()), int.Parse(tb_udp_mul_con_port.Text));

                            udpcSend = new UdpClient();

                            thr_udp_recv = new Thread(UDP_Mul_RecvThread);
                            thr_udp_recv.Start();
                            serial_state = Control_Method.UDP_Mul;
                            pTimer.Enabled = true;
                            bt_serial.Text = "断开连接";
                        }
                        catch (Exception er)
                        {
                            // A failure after the receive client was created closes it so the port
                            // can be bound again on the next attempt.
                            if (udpcRecv != null) udpcRecv.Close();
                            MessageBox.Show("连接出错 " + er.Message);
                        }
                    }
                    else if (tc_control.SelectedIndex == 0)
                    {
                        //串口设置
                        if (!serialPort1.IsOpen)
                        {
                            try
                            {
                                serialPort1.BaudRate = Convert.ToInt32(cb_bps.Text);
                                serialPort1.PortName = cb_com.Text;
                                serialPort1.Open();
                            }
                            catch (Exception)
                            {
                                //显示异常信息给客户。
                                MessageBox.Show("请检查串口连接");
                            }
                        }
                        // Checked after the try, so a port that was already open also counts as
                        // connected.
                        if (serialPort1.IsOpen)
                        {
                            serial_state = Control_Method.Serial;
                            pTimer.Enabled = true;
                            bt_serial.Text = "断开连接";
                        }
                    }
                    else
                    {
                        try
                        {
                            // The TcpClient constructor connects synchronously to port 2000 and
                            // throws on failure; the receive thread is started before serial_state
                            // switches to tcp_hi.
                            hi_tcpClient = new TcpClient(tb_hi_ip.Text, 2000);
                            thr_hi_tcp_recv = new Thread(Hi_TCP_RecvThread);
                            thr_hi_tcp_recv.Start();
                            if (hi_tcpClient.Connected)
                            {
                                serial_state = Control_Method.tcp_hi;
                                pTimer.Enabled = true;
                                bt_serial.Text = "断开连接";
                            }
                        }
                        catch (Exception er)
                        {
                            MessageBox.Show("连接出错 " + er.Message);
                        }
                    }

                    break;

                case Control_Method.Serial:         //已经开启
                    pTimer.Enabled = false;
                    serial_state = Control_Method.Unconnected;
                    // Same handshake as in pod_FormClosing: the handler is told to stop and
                    // messages are pumped until it has left.
                    comclosing = true;
                    while (comListening) Application.DoEvents();
                    serialPort1.Close();
                    comclosing = false;

                    if (!serialPort1.IsOpen)
                        bt_serial.Text = "连接";

                    break;

                case Control_Method.UDP_Mul:
                    pTimer.Enabled = false;
                    serial_state = Control_Method.Unconnected;
                    thr_udp_recv.Abort();
                    udpcRecv.Close();
                    udpcSend.Close();
                    bt_serial.Text = "连接";
                    break;

                case Control_Method.tcp_hi:
                    pTimer.Enabled = false;
                    serial_state = Control_Method.Unconnected;
                    try
                    {
                        hi_tcpClient.Close();
                    }
                    catch (Exception) { break; }
                    bt_serial.Text = "连接";
                    break;

            }
        }

        /// <summary>
        /// TCP receive loop: uses its own buffer and parser state, with the first two header bytes
        /// changed for this link. A read of 0 bytes means the peer closed, and any exception ends
        /// the thread.
        /// </summary>
        private void Hi_TCP_RecvThread()
        {
            NetworkStream stream = hi_tcpClient.GetStream();//获取客户端数据流
            hi_tcp_rx_class.head_buf[0] = 0xBB;
            hi_tcp_rx_class.head_buf[1] = 0x6D;
            while (true)
            {
                try
                {
                    int len;
                    byte[] RecvBytes = new byte[100];
                    //从客户端数据流，读取数据到字节数组中
                    len = stream.Read(RecvBytes, 0, 100);
                    if (len > 0)
                    {
                        hi_tcp_buffer.AddRange(new ArraySegment<byte>(RecvBytes, 0, len));
                        Pro_rx_data(hi_tcp_buffer, hi_tcp_rx_class);
                    }
                    else return;    //吊舱已关闭连接

                }
                catch (Exception) { return; }
            }
        }

        /// <summary>
        /// Re-lists ports each time the list opens, so adapters plugged in after start-up appear.
        /// </summary>
        private void cb_com_DropDown(object sender, EventArgs e)
        {
            cb_com.Items.Clear();
            string[] ports = SerialPort.GetPortNames();
            // 使用Sort方法对SerialPort端口名进行排序，使得在ComboBox中显示的端口有序
            Array.Sort(ports);
            cb_com.Items.AddRange(ports);
            cb_com.SelectedIndex = cb_com.Items.Count > 0 ? 0 : -1;
        }
        private void cb_local_ip_DropDown(object sender, EventArgs e)
        {
            cb_local_ip.Items.Clear();
            IPHostEntry IPHost = Dns.GetHostEntry(Dns.GetHostName());
            foreach (IPAddress ip in IPHost.AddressList)
            {
                if (ip.AddressFamily == AddressFamily.InterNetwork)
                    cb_local_ip.Items.Add(ip.ToString());
            }
        }
        /// <summary>
        /// Collects each two-hex-digit pair in the text, ignoring other characters, so "55 aa DC"
        /// becomes 0x55 0xAA 0xDC; an odd trailing digit is dropped. Sent only on the serial port.
        /// </summary>
        private void bt_send_Click(object sender, EventArgs e) //发送按键
        {
            MatchCollection matches = Regex.Matches(tb_send.Text, @"(?i)[\da-f]{2}");
            List<byte> buff = new List<byte>();
            foreach (Match match in matches)
            {
                buff.Add(Convert.ToByte(match.Value, 16));
            }
            if (serialPort1.IsOpen)
                serialPort1.Write(buff.ToArray(), 0, buff.Count);
        }
        /// <summary>
        /// Sends len bytes of dat on the current link and then shows them as hex in tb_send through
        /// Invoke, which lets timer and helper threads call it as well. With no link open nothing
        /// is sent but the hex is still shown.
        /// </summary>
        private void send_disp(byte[] dat, int len)
        {
            switch (serial_state)
            {
                case Control_Method.Serial:
                    //发送已经开启
                    if (serialPort1.IsOpen)
                    {
                        serialPort1.Write(dat, 0, len);
                    }
                    break;

                case Control_Method.UDP_Mul:
                    IPEndPoint iep = new IPEndPoint(IPAddress.Parse(tb_udp_mul_ip.Text), int.Parse(tb_udp_mul_con_port.Text));
                    udpcSend.Send(dat, len, iep);
                    break;

                case Control_Method.tcp_hi:
                    NetworkStream stream = hi_tcpClient.GetStream();//获取客户端数据流
                    // The TCP link wraps each frame as EB 90, length, payload, then the low byte
                    // of the payload sum. Example: payload 01 02 03 becomes EB 90 03 01 02 03 06.
                    byte[] sendbytes = new byte[len+4];
                    int sum = 0;
                    sendbytes[0] = 0xEB;
                    sendbytes[1] = 0x90;
                    sendbytes[2] = (byte)len;
                    Array.Copy(dat, 0, sendbytes, 3, len);
                    for(int i=0;i<len;i++)
                    {
                        sum += dat[i];
                    }
                    sendbytes[3+len] = (byte)sum;


                    stream.Write(sendbytes, 0, sendbytes.Length);//将数据发送到客户端
                    break;

            }
            var builder = new StringBuilder();
            for (int i = 0; i < len; i++)
                builder.Append(dat[i].ToString("X2") + " ");
            this.Invoke((EventHandler)(delegate
            {
                tb_send.Text = builder.ToString();
            }));

        }

        //方向AB
        private void bt_pod_up_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 1;
            // num_speed allows 0 to 30 with two decimals (default 10.00); times 100 gives 1000.
            // Only the pitch speed is set, so a yaw speed set earlier keeps running.
            protocol.a1.speed_pitch = (short)(num_speed.Value * 100);
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_pod_down_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 1;
            protocol.a1.speed_pitch = (short)(-num_speed.Value * 100);
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_pod_left_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 1;
            protocol.a1.speed_yaw = (short)(-num_speed.Value * 100);
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_pod_right_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 1;
            protocol.a1.speed_yaw = (short)(num_speed.Value * 100);
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_pod_stop_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 1;
            protocol.a1.speed_pitch = 0;
            protocol.a1.speed_yaw = 0;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

       
        /// <summary>
        /// The button text holds the toggle state: "关电机" sends motor_power 1 and flips the text;
        /// state 0 is sent once and send_check then turns it into 15.
        /// </summary>
        private void bt_pod_motor_power_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 0;
            if (bt_pod_motor_power.Text == "关电机")
            {
                protocol.a1.motor_power = 1;
                bt_pod_motor_power.Text = "开电机";
            }
            else
            {
                protocol.a1.motor_power = 0;
                bt_pod_motor_power.Text = "关电机";
            }
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_pod_yaw_follow_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 3;
            protocol.a1.follow = 1;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_pod_yaw_follow_dis_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 10;
            protocol.a1.follow = 0;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        /// <summary>
        /// Degrees become a 16-bit fraction of a full turn: 90 gives 90 / 360 * 65536 = 16384 and
        /// -45 gives -8192.
        /// </summary>
        private void bt_pod_set_angle_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 11;
            protocol.a1.angle_yaw = (short)(((double)num_pod_yaw_angle.Value / 360) * 65536);
            protocol.a1.angle_pitch = (short)(((double)num_pod_pitch_angle.Value / 360) * 65536);
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

        /// <summary>
        /// Sends the same angle command as bt_pod_set_angle_Click with both angles 0.
        /// </summary>
        private void bt_pod_protect_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 11;
            protocol.a1.angle_yaw = 0;
            protocol.a1.angle_pitch = 0;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_pod_goto_zero_Click(object sender, EventArgs e)
        {
            protocol.a1.state = 4;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

        /// <summary>
        /// The gyro, zero-offset and save commands travel in packet 1 (16 bytes); send_check clears
        /// a2.cmd after sending.
        /// </summary>
        private void bt_pod_calib_gyro_Click(object sender, EventArgs e)
        {
            protocol.a2.cmd = 9;
            protocol.pack_id = 1;
            protocol.pack_len = 16;
            send_check();
        }
        private void bt_pod_offset_Click(object sender, EventArgs e)
        {
            protocol.a2.cmd = 5;
            protocol.pack_id = 1;
            protocol.pack_len = 16;
            send_check();
        }
        private void bt_pod_save_Click(object sender, EventArgs e)
        {
            protocol.a2.cmd = 6;
            protocol.pack_id = 1;
            protocol.pack_len = 16;
            send_check();
        }

        //跟踪
        private void cb_track_size_SelectedIndexChanged(object sender, EventArgs e)
        {
            switch(cb_imag_sw.SelectedIndex)
            {
                    case 0: protocol.e1.video = 1; break;
                    case 1: protocol.e1.video = 2; break;
                    case 2: protocol.e1.video = 1; break;
                    case 3: protocol.e1.video = 2; break;
            }

            switch (cb_track_size.SelectedIndex)
            {
                case 0: protocol.e1.cmd = 40; break;
                case 1: protocol.e1.cmd = 33; break;
                case 2: protocol.e1.cmd = 34; break;
                case 3: protocol.e1.cmd = 35; break;
            }
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_track_up_Click(object sender, EventArgs e)
        {
            protocol.e1.cmd = 48;
            // Nudge command 48: the low 4 bits carry the speed (0 to 15) and bit 0x10 marks the
            // negative direction. Speed 3 gives 0x03 for up and right, 0x13 for down and left.
            protocol.e1.parameter2 = (byte)((Int16)num_track_sec_speed.Value & 0x000F);
            protocol.e1.parameter1 = 0;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_track_down_Click(object sender, EventArgs e)
        {
            protocol.e1.cmd = 48;
            protocol.e1.parameter2 = (byte)(((Int16)num_track_sec_speed.Value | 0x0010) & 0x001F);
            protocol.e1.parameter1 = 0;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_track_left_Click(object sender, EventArgs e)
        {
            protocol.e1.cmd = 48;
            protocol.e1.parameter1 = (byte)(((Int16)num_track_sec_speed.Value | 0x0010) & 0x001F);
            protocol.e1.parameter2 = 0;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_track_right_Click(object sender, EventArgs e)
        {
            protocol.e1.cmd = 48;
            protocol.e1.parameter1 = (byte)((Int16)num_track_sec_speed.Value & 0x000F);
            protocol.e1.parameter2 = 0;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        /// <summary>
        /// State 6 stays in later frames, which keeps joystick speeds from being sent while
        /// tracking.
        /// </summary>
        private void bt_track_start_Click(object sender, EventArgs e)
        {
            protocol.e1.cmd = 3;
            protocol.a1.state = 6;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_track_second_Click(object sender, EventArgs e)
        {
            switch (cb_imag_sw.SelectedIndex)
            {
                case 0: protocol.e1.video = 1; break;
                case 1: protocol.e1.video = 2; break;
                case 2: protocol.e1.video = 1; break;
                case 3: protocol.e1.video = 2; break;
            }
            protocol.a1.state = 6;
            protocol.e1.cmd = 2;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_track_stop_Click(object sender, EventArgs e)
        {
            switch (cb_imag_sw.SelectedIndex)
            {
                case 0: protocol.e1.video = 1; break;
                case 1: protocol.e1.video = 2; break;
                case 2: protocol.e1.video = 1; break;
                case 3: protocol.e1.video = 2; break;
            }
            protocol.a1.state = 1;
            protocol.e1.cmd = 1;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

        //光学镜头
        private void bt_kj_zoom_far_Click(object sender, EventArgs e)
        {
            Thread th_cam_stop = new Thread(Came_Stop);
            th_cam_stop.Start();
        }
        private void bt_kj_zoom_far_MouseDown(object sender, MouseEventArgs e)
        {
            protocol.c1.speed = (byte)num_zoom_speed.Value;
            protocol.c1.cmd1 = 9;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

        private void bt_kj_zoom_near_Click(object sender, EventArgs e)
        {
            Thread th_cam_stop = new Thread(Came_Stop);
            th_cam_stop.Start();
        }
        private void bt_kj_zoom_near_MouseDown(object sender, MouseEventArgs e)
        {
            protocol.c1.speed = (byte)num_zoom_speed.Value;
            protocol.c1.cmd1 = 8;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_kj_focus_far_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 10;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_kj_focus_near_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 11;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_kj_bright_light_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 2;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

        private void bt_kj_bright_dark_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 3;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_kj_photo_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 19;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_kj_recoder_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            // The button text holds the recording state: 20 starts, 21 stops, and the text flips.
            if(bt_kj_recoder.Text=="开始录像")
            {
                protocol.c1.cmd1 = 20;
                bt_kj_recoder.Text = "停止录像";
            }
            else
            {
                protocol.c1.cmd1 = 21;
                bt_kj_recoder.Text = "开始录像";
            }
            
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        /// <summary>
        /// Defog is a packet 1 command (22 on, 23 off) chosen by the current button text.
        /// </summary>
        private void bt_kj_defog_Click(object sender, EventArgs e)
        {
            if (bt_kj_defog.Text == "透雾关")
            {
                protocol.c2.cmd = 22;
                bt_kj_defog.Text = "透雾开";
            }
            else
            {
                protocol.c2.cmd = 23;
                bt_kj_defog.Text = "透雾关";
            }

            protocol.pack_id = 1;
            protocol.pack_len = 16;
            send_check();
        }

        //红外镜头
        private void bt_ir_zoom_far_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 9;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_ir_zoom_near_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 8;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

        private void bt_ir_bright_l_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 2;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_ir_bright_r_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 3;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void cb_ir_color_SelectedIndexChanged(object sender, EventArgs e)
        {
            // Index 0 sends 14 and index 1 sends 18; other indexes resend the last cmd1.
            switch (cb_ir_color.SelectedIndex)
            {
                case 0: protocol.c1.cmd1 = 14; break;
                case 1: protocol.c1.cmd1 = 18; break;
            }
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_ir_photo_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 19;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }



        /// <summary>
        /// Image source index 0 to 4 becomes video code 1 to 5 in packet 0.
        /// </summary>
        private void cb_imag_sw_SelectedIndexChanged(object sender, EventArgs e)
        {
            protocol.c1.video = (byte)(cb_imag_sw.SelectedIndex + 1);
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();

        }
        private void bt_ir_correct_Click(object sender, EventArgs e)
        {
            protocol.c1.cmd1 = 13;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }
        private void bt_uart_pass_Click(object sender, EventArgs e)
        {
            // Builds the pass-through frame (type 10, not saved) in pack_buf[3] and sends its
            // first 8 bytes on the current link.
            protocol.uv.save = 0;
            protocol.uv.protocol_type = 10;
            protocol.Pack_uv();
            send_disp(protocol.pack_buf[3], 8);
        }
        private void bt_uart_pass_IR_Click(object sender, EventArgs e)
        {
            protocol.uv.save = 0;
            protocol.uv.protocol_type = 11;
            protocol.Pack_uv();
            send_disp(protocol.pack_buf[3], 8);
        }

        /// <summary>
        /// Bound to double-click on the DATA label; both boxes are parsed as hex bytes and Convert
        /// throws on empty or invalid text.
        /// </summary>
        private void Set_Flash_Param(object sender, EventArgs e)
        {
            protocol.flash.id = Convert.ToByte(tb_flash_id.Text, 16);
            protocol.flash.data = Convert.ToByte(tb_flash_data.Text, 16);
            protocol.Pack_Flash();
            send_disp(protocol.pack_buf[3], 8);
        }


        /// <summary>
        /// Runs on its own thread: waits 200 ms, then sends zoom stop through the normal packet 0
        /// path.
        /// </summary>
        private void Came_Stop()
        {
            Thread.Sleep(200);
            protocol.c1.cmd1 = 0;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

        /// <summary>
        /// Sends P, I, D for the selected loop (combo index 0 to 5) with save 0; bt_save_pid_Click
        /// sends the same values with save 1. Both send 19 bytes from pack_buf[3].
        /// </summary>
        private void bt_pid_set_Click(object sender, EventArgs e)
        {
            protocol.pid.save = 0;
            protocol.pid.id = (byte)cb_pid_id.SelectedIndex;
            protocol.pid.pid[0] = Convert.ToSingle(tb_pid_p.Text);
            protocol.pid.pid[1] = Convert.ToSingle(tb_pid_i.Text);
            protocol.pid.pid[2] = Convert.ToSingle(tb_pid_d.Text);
            protocol.Pack_pid();
            send_disp(protocol.pack_buf[3], 19);
        }

        private void bt_save_pid_Click(object sender, EventArgs e)
        {
            protocol.pid.save = 1;
            protocol.pid.id = (byte)cb_pid_id.SelectedIndex;
            protocol.pid.pid[0] = Convert.ToSingle(tb_pid_p.Text);
            protocol.pid.pid[1] = Convert.ToSingle(tb_pid_i.Text);
            protocol.pid.pid[2] = Convert.ToSingle(tb_pid_d.Text);
            protocol.Pack_pid();
            send_disp(protocol.pack_buf[3], 19);
        }
        /// <summary>
        /// Point-tracking offsets typed by hand, sent as a packet 1 command like the double-click
        /// on the video.
        /// </summary>
        private void bt_track_point_Click(object sender, EventArgs e)
        {
            protocol.e2.cmd = 10;
            protocol.e2.para1 = Convert.ToInt16(tb_track_point_x.Text);
            protocol.e2.para2 = Convert.ToInt16(tb_track_point_y.Text);
            protocol.pack_id = 1;
            protocol.pack_len = 16;
            send_check();
        }

        /// <summary>
        /// With KeyPreview set, the form sees keys before its controls. W/A/S/D steer at num_speed,
        /// T toggles tracking, L/K zoom, V cycles the image source, N/M step num_speed by 1 within
        /// its limits, and Ctrl enables mouse steering.
        /// </summary>
        private void pod_KeyDown(object sender, KeyEventArgs e)
        {
            if(iskeydown==0)
            {
                switch (e.KeyCode)
                {
                    case Keys.W: iskeydown = 1; bt_pod_up_Click(sender, e); break;
                    case Keys.A: iskeydown = 1; bt_pod_left_Click(sender, e); break;
                    case Keys.D: iskeydown = 1; bt_pod_right_Click(sender, e); break;
                    case Keys.S: iskeydown = 1; bt_pod_down_Click(sender, e); break;
                    case Keys.T:
                        iskeydown = 1;
                        if (track_state == 0)
                        {
                            track_state = 1;
                            bt_track_start_Click(sender, e);
                        }
                        else
                        {
                            track_state = 0;
                            bt_track_stop_Click(sender, e);
                        }
                         
                        break;
                    case Keys.L:
                        iskeydown = 1;
                        protocol.c1.speed = (byte)num_zoom_speed.Value;
                        protocol.c1.cmd1 = 9;
                        protocol.pack_id = 0;
                        protocol.pack_len = 20;
                        send_check();
                        break;
                    case Keys.K:
                        iskeydown = 1;
                        protocol.c1.speed = (byte)num_zoom_speed.Value;
                        protocol.c1.cmd1 = 8;
                        protocol.pack_id = 0;
                        protocol.pack_len = 20;
                        send_check();
                        break;
                    case Keys.V:
                        iskeydown = 1;
                        if (cb_imag_sw.SelectedIndex == cb_imag_sw.Items.Count - 1) cb_imag_sw.SelectedIndex = 0;
                        else cb_imag_sw.SelectedIndex += 1;
                        break;

                    case Keys.N:
                        if (num_speed.Value > num_speed.Minimum) num_speed.Value -= 1;
                        break;
                    case Keys.M:
                        if (num_speed.Value < num_speed.Maximum) num_speed.Value += 1;
                        break;
                    case Keys.ControlKey:
                        mouse_ctrl_move = 1;
                        break;

                    default: break;
                }
            }
        }

        /// <summary>
        /// Any release clears the repeat guard. Direction keys send a full stop, zoom keys clear
        /// cmd1 and send the stop 200 ms later, and Ctrl hands the stop to the timer through
        /// mouse_ctrl_move 2.
        /// </summary>
        private void pod_KeyUp(object sender, KeyEventArgs e)
        {
            iskeydown = 0;
            switch (e.KeyCode)
            {
                case Keys.W: bt_pod_stop_Click(sender, e); break;
                case Keys.A: bt_pod_stop_Click(sender, e); break;
                case Keys.D: bt_pod_stop_Click(sender, e); break;
                case Keys.S: bt_pod_stop_Click(sender, e); break;
                case Keys.L:
                    protocol.c1.cmd1 = 0;
                    Thread th_cam_stop = new Thread(Came_Stop);
                    th_cam_stop.Start();
                    break;
                case Keys.K:
                    protocol.c1.cmd1 = 0;
                    Thread th_cam_stop2 = new Thread(Came_Stop);
                    th_cam_stop2.Start();
                    break;
                case Keys.ControlKey:
                    mouse_ctrl_move = 2;
                    break;

            }
        }

        //视频
        private void cb_video_device_DropDown(object sender, EventArgs e)
        {
            cb_video_device.Items.Clear();
             
            // 获得所有视频设备名称
            devices = DsDevice.GetDevicesOfCat(FilterCategory.VideoInputDevice);
            if (devices.Length != 0)
            {
                for (int i = devices.Length; i != 0; i--)
                {
                    cb_video_device.Items.Add(devices[i - 1].Name);
                }
                cb_video_device.SelectedIndex = 0;
            }
        }
        /// <summary>
        /// Stops whichever decoder is running; otherwise starts the USB capture device (tab 0) or
        /// the network stream with the frame-structure settings from the UI.
        /// </summary>
        private void bt_open_video_Click(object sender, EventArgs e)
        {
           
            if (usbcam1.IsRun)
            {
                usbcam1.Stop();
                video_state = Run_Video.Unopened;
                bt_open_video.Text = "打开视频";
            }
            else if (codec1.IsRun)
            {
                codec1.Stop();
                video_state = Run_Video.Unopened;
                 bt_open_video.Text = "打开视频";
            }
            else if (tc_video.SelectedIndex == 0)
            {
                // 获得所有视频设备名称
                devices = DsDevice.GetDevicesOfCat(FilterCategory.VideoInputDevice);
                if (devices.Length == 0)
                {
                    MessageBox.Show("请检查视频采集卡连接！");
                }
                else
                {
                    usbcam1.device = cb_video_device.SelectedItem.ToString();
                    usbcam1.Start(sdlVideo);
                    bt_open_video.Text = "关闭视频";
                    video_state = Run_Video.usb;
                }
            }
            else
            {
                //子码流解码参数配置
                if (cb_video_struct.Checked)
                {
                    codec1.en_remove = 1;
                }
                else
                {
                    codec1.en_remove = 0;
                }
                // "6F" (index 1) enables a 1-byte tail; frame length is 128 for index 0 and 256
                // otherwise; header length comes from the 2 to 20 spinner.
                if (cb_54_end.SelectedIndex != 0) codec1.end_lenth = 1;
                else codec1.end_lenth = 0;
                if (cb_54_lenth.SelectedIndex == 0) codec1.pack_lenth = 128;
                else codec1.pack_lenth = 256;
                codec1.head_lenth = (int)num_54_head_len.Value;

                codec1.Start(tb_ip_video.Text,sdlVideo);
                bt_open_video.Text = "关闭视频";
                video_state = Run_Video.net;
            }
        }

        private void CloseCurrentVideoSource()
        {
        }

        private void videoSourcePlayer_MouseClick(object sender, MouseEventArgs e)
        {
        }

        /// <summary>
        /// Maps the click to a 1920x1080 frame and sends the offset from its centre. With the
        /// default 1504x846 box, a click at (752, 423) gives (0, 0) and a click at the top-left
        /// corner gives (-960, -540). Frame 0 with state 6 goes out first, then send_check sends
        /// packet 1 carrying the point command.
        /// </summary>
        private void videoSourcePlayer_MouseDoubleClick(object sender, MouseEventArgs e)
        {
            Size p = videoSourcePlayer.Size;
            float real_x = 0, real_y = 0;
            Int16 post_x, post_y;
            real_x = e.X * 1920.0f / (p.Width);
            real_y = e.Y * 1080.0f / (p.Height);
            post_x = (Int16)((real_x - 960));
            post_y = (Int16)((real_y - 540));
            tb_track_point_x.Text = Convert.ToString(post_x);
            tb_track_point_y.Text = Convert.ToString(post_y);
            protocol.e2.cmd = 10;
            protocol.e2.para1 = post_x;
            protocol.e2.para2 = post_y;
            protocol.pack_id = 1;
            protocol.pack_len = 16;
            protocol.a1.state = 6;
            protocol.Pack();
            send_disp(protocol.pack_buf[0], 20);
            send_check();
        }

        /// <summary>
        /// Right button stops tracking and middle button moves to the next image source, wrapping
        /// to 0 after the last entry.
        /// </summary>
        private void videoSourcePlayer_MouseDown(object sender, MouseEventArgs e)
        {
            if (e.Button == MouseButtons.Right)     //右键脱靶
            {
                bt_track_stop_Click(sender, e);
            }
            else if (e.Button == MouseButtons.Middle)//滚轮切换视频
            {
                if (cb_imag_sw.SelectedIndex == cb_imag_sw.Items.Count - 1) cb_imag_sw.SelectedIndex = 0;
                else cb_imag_sw.SelectedIndex += 1;
            }
        }

        private void bt_auto_pid_Click(object sender, EventArgs e)
        {
            
            protocol.a2.cmd = 1;
            protocol.pack_id = 1;
            protocol.pack_len = 16;
            send_check();
           
        }

        /// <summary>
        /// Turns an FFmpeg error code into text through av_strerror, using a 1024-byte stack buffer
        /// read back as an ANSI string.
        /// </summary>
        private static unsafe string GetErrorMessage(int error)
        {
            var bufferSize = 1024;
            var buffer = stackalloc byte[bufferSize];
            ffmpeg.av_strerror(error, buffer, (ulong)bufferSize);
            var message = Marshal.PtrToStringAnsi((IntPtr)buffer);
            return message;
        }

        /// <summary>
        /// Reads the whole selected .bin file into upgrade_data and starts the upgrade thread.
        /// </summary>
        private void bt_upgrade_Click(object sender, EventArgs e)
        {
            OpenFileDialog openFileDialog1 = new OpenFileDialog();


            openFileDialog1.Filter = "bin文件|*.bin";

            openFileDialog1.ValidateNames = true;

            openFileDialog1.CheckPathExists = true;

            openFileDialog1.CheckFileExists = true;
            if (openFileDialog1.ShowDialog() == DialogResult.OK)
            {
                string strName = openFileDialog1.FileName;
                FileStream aFile = new FileStream(strName, FileMode.Open);
                BinaryReader abinRead = new BinaryReader(aFile);
                upgrade_data = new byte[aFile.Length];
                abinRead.Read(upgrade_data, 0, (int)aFile.Length);
                abinRead.Close();
                aFile.Close();
                upgrade();
            }
        }


        /// <summary>
        /// Background upgrade thread. It sends the start request, then loops every 1 ms. Each pass
        /// swaps restate to 10 with Interlocked.Exchange, so a reply that arrives while a packet is
        /// being sent is kept for the next pass. Reply 4 starts at chunk 0, 0 moves to the next
        /// chunk, 1 resends, and 2 or 3 ends the loop. If no reply comes for more than 10 timer
        /// ticks (about 550 ms) the current chunk is resent; that timeout depends on pTimer
        /// running, which needs an open link.
        /// </summary>
        private void upgrade()
        {
            Thread upgrade_th = new Thread(() =>
            {
                try
                {
                    protocol.x.cmd = 3;
                    protocol.Pack_X();
                    send_disp(protocol.pack_buf[3], 32);

                    while (true)
                    {
                        /////////////////////////////////////////////////////错误重发
                        //取出应答并复位，发送时收到的应答不会丢
                        int state = Interlocked.Exchange(ref restate, 10);
                        if (state == 3 || state == 2)
                        {
                            upgrade_start = false;
                            break;
                        }
                        if (state == 4)
                        {
                            //下位机验证正确
                            //从第一包开始发送
                            uppack_cnt = 0;   
                            upgrade_start = true;
                            pack_upgrade();
                            upgrade_timer = 0;
                        }
                        else if (state == 0)
                        {
                            //包数据验证正确
                            uppack_cnt++;
                            pack_upgrade();
                            upgrade_timer = 0;
                        }
                        else if (state == 1)
                        {
                            //下位机验证错误，状态复位
                            pack_upgrade();
                            upgrade_timer = 0;
                        }

                        if (upgrade_timer > 10)
                        {
                            pack_upgrade();
                            upgrade_timer = 0;
                        }
                        Thread.Sleep(1);
                    }
                }
                catch (Exception)
                {
                }
            });
            upgrade_th.IsBackground = true;
            upgrade_th.Start();
        }

        /// <summary>
        /// Builds one upgrade frame: header, length byte (data + 5), type 0x14, chunk index low
        /// byte, then a byte whose high nibble 0x10 marks the last chunk and whose low bits hold
        /// index &gt;&gt; 8, the data, and an XOR of bytes 3 to data end. Example with a 120-byte
        /// image: chunks 0 and 1 carry 50 bytes each, and chunk 2 carries 20 bytes with the last
        /// flag, length byte 25 and 28 bytes sent.
        /// </summary>
        private void pack_upgrade()
        {
            int datalenth;
            if ((upgrade_data.Length - uppack_cnt * 50) > 50)
            { upgrade_pack[6] = 0x00; datalenth = 50; }
            else
            {
                datalenth = upgrade_data.Length - uppack_cnt * 50;
                upgrade_pack[6] = 0x10;
            }
            if (uppack_cnt == 512)
                uppack_cnt = 512;
            upgrade_pack[0] = 0x55;
            upgrade_pack[1] = 0xAA;
            upgrade_pack[2] = 0xDC;
            upgrade_pack[3] = (byte)(datalenth + 5);
            upgrade_pack[4] = 0x14;
            upgrade_pack[5] = (byte)(uppack_cnt & 0xFF);
            upgrade_pack[6] = (byte)(upgrade_pack[6] | (uppack_cnt >> 8));
            upgrade_index = uppack_cnt * 50;
            for (int i = 7; i < (datalenth + 7); i++)
            {
                upgrade_pack[i] = upgrade_data[upgrade_index++];
            }
            upgrade_pack[datalenth + 7] = 0x00;
            for (int i = 3; i < (datalenth + 7); i++)
            {
                upgrade_pack[datalenth + 7] ^= upgrade_pack[i];
            }
            send_disp(upgrade_pack, datalenth + 8);
        }



        private void pod_MouseMove(object sender, MouseEventArgs e)
        {

        }

        /// <summary>
        /// Toggles the joystick. Connecting enumerates DirectInput devices and acquires every
        /// joystick or gamepad found, so the last one in the list becomes curJoystick.
        /// Disconnecting only clears the flag that makes the timer poll it.
        /// </summary>
        private void bt_joy_connect_Click(object sender, EventArgs e)
        {
            if (isGetJoystick)
            {
                isGetJoystick = false;
                bt_joy_connect.Text = "连接摇杆";
            }
            else
            {
                var directInput = new DirectInput();
                DeviceType DeviceType_joystick = DeviceType.Joystick;
                DeviceType DeviceType_gamepad = DeviceType.Gamepad;

                var connectDevices = directInput.GetDevices();
                foreach (var inputDevice in connectDevices)
                {
                    if (DeviceType_joystick == inputDevice.Type || DeviceType_gamepad == inputDevice.Type)
                    {
                            curJoystick = new Joystick(directInput, inputDevice.InstanceGuid);
                            curJoystick.Acquire();
                            isGetJoystick = true;
                            bt_joy_connect.Text = "已连接";
                            joystick_type = inputDevice.Type;
                    }
                }
                if(!isGetJoystick)
                {
                    MessageBox.Show("请检查摇杆连接！");
                }
            }
        }

        /// <summary>
        /// When the typed text equals the fixed string, the parameter tab is shown again and this
        /// machine's CPU id is stored, so pod_Load keeps the tab visible after the settings are
        /// saved on close.
        /// </summary>
        private void bt_open_para_set_Click(object sender, EventArgs e)
        {
            string s = "PASSWORD_PLACEHOLDER";
            if(tb_password.Text.CompareTo(s)==0)
            {
                tabPage2.Parent = tabControl1;
                settings.cpuid = strCpuID;
            }
        }

        private void bt_kj_contrast_re_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 5;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

        private void bt_kj_contrast_add_Click(object sender, EventArgs e)
        {
            protocol.c1.speed = 2;
            protocol.c1.cmd1 = 4;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

        /// <summary>
        /// Colour up and down are packet 1 commands 10 and 11 with para 1.
        /// </summary>
        private void bt_kj_color_add_Click(object sender, EventArgs e)
        {
            protocol.c2.cmd = 10;
            protocol.c2.para = 1;
            protocol.pack_id = 1;
            protocol.pack_len = 16;
            send_check();
        }

        /// <summary>
        /// The fusion mode index goes in c1.speed with cmd1 22; send_check resets cmd1 to 0 after
        /// sending, so the mode is sent once.
        /// </summary>
        private void cbb_fuse_SelectedIndexChanged(object sender, EventArgs e)
        {
            protocol.c1.speed = (byte)cbb_fuse.SelectedIndex;
            protocol.c1.cmd1 = 22;
            protocol.pack_id = 0;
            protocol.pack_len = 20;
            send_check();
        }

        private void bt_kj_color_re_Click(object sender, EventArgs e)
        {
            protocol.c2.cmd = 11;
            protocol.c2.para = 1;
            protocol.pack_id = 1;
            protocol.pack_len = 16;
            send_check();
        }

        /// <summary>
        /// Releases the designer's component container, which owns serialPort1 and bindingSource1,
        /// before the base form cleanup.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Designer-built layout. It creates the panel that fills the form and holds the video box,
        /// the right-hand tab control (connection, common control, joystick and parameter pages)
        /// and the status group, and it wires the event handlers used above. Several tab indexes
        /// and text boxes are bound to the application settings, and KeyPreview is set so
        /// pod_KeyDown receives keys first.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(pod));
            this.bt_serial = new System.Windows.Forms.Button();
            this.groupBox1 = new System.Windows.Forms.GroupBox();
            this.label9 = new System.Windows.Forms.Label();
            this.label7 = new System.Windows.Forms.Label();
            this.bt_pod_yaw_follow_dis = new System.Windows.Forms.Button();
            this.bt_pod_goto_zero = new System.Windows.Forms.Button();
            this.num_pod_pitch_angle = new System.Windows.Forms.NumericUpDown();
            this.num_pod_yaw_angle = new System.Windows.Forms.NumericUpDown();
            this.bt_pod_set_angle = new System.Windows.Forms.Button();
            this.bt_pod_yaw_follow = new System.Windows.Forms.Button();
            this.bt_pod_motor_power = new System.Windows.Forms.Button();
            this.num_speed = new System.Windows.Forms.NumericUpDown();
            this.label3 = new System.Windows.Forms.Label();
            this.bt_pod_stop = new System.Windows.Forms.Button();
            this.bt_pod_left = new System.Windows.Forms.Button();
            this.bt_pod_down = new System.Windows.Forms.Button();
            this.bt_pod_right = new System.Windows.Forms.Button();
            this.bt_pod_up = new System.Windows.Forms.Button();
            this.bt_pod_calib_gyro = new System.Windows.Forms.Button();
            this.bt_pod_protect = new System.Windows.Forms.Button();
            this.groupBox2 = new System.Windows.Forms.GroupBox();
            this.label25 = new System.Windows.Forms.Label();
            this.label24 = new System.Windows.Forms.Label();
            this.tb_track_point_y = new System.Windows.Forms.TextBox();
            this.tb_track_point_x = new System.Windows.Forms.TextBox();
            this.cb_track_size = new System.Windows.Forms.ComboBox();
            this.label4 = new System.Windows.Forms.Label();
            this.bt_track_stop = new System.Windows.Forms.Button();
            this.bt_track_start = new System.Windows.Forms.Button();
            this.num_track_sec_speed = new System.Windows.Forms.NumericUpDown();
            this.groupBox3 = new System.Windows.Forms.GroupBox();
            this.tabControl2 = new System.Windows.Forms.TabControl();
            this.tabPage9 = new System.Windows.Forms.TabPage();
            this.num_zoom_speed = new System.Windows.Forms.NumericUpDown();
            this.label5 = new System.Windows.Forms.Label();
            this.bt_kj_defog = new System.Windows.Forms.Button();
            this.bt_kj_recoder = new System.Windows.Forms.Button();
            this.label6 = new System.Windows.Forms.Label();
            this.bt_kj_photo = new System.Windows.Forms.Button();
            this.bt_kj_zoom_far = new System.Windows.Forms.Button();
            this.bt_kj_zoom_near = new System.Windows.Forms.Button();
            this.cb_imag_sw = new System.Windows.Forms.ComboBox();
            this.label10 = new System.Windows.Forms.Label();
            this.cb_ir_color = new System.Windows.Forms.ComboBox();
            this.tabPage10 = new System.Windows.Forms.TabPage();
            this.label8 = new System.Windows.Forms.Label();
            this.bt_kj_color_re = new System.Windows.Forms.Button();
            this.bt_kj_bright_dark = new System.Windows.Forms.Button();
            this.bt_kj_color_add = new System.Windows.Forms.Button();
            this.bt_kj_bright_light = new System.Windows.Forms.Button();
            this.label50 = new System.Windows.Forms.Label();
            this.bt_kj_contrast_add = new System.Windows.Forms.Button();
            this.label11 = new System.Windows.Forms.Label();
            this.bt_kj_contrast_re = new System.Windows.Forms.Button();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tabPage3 = new System.Windows.Forms.TabPage();
            this.groupBox12 = new System.Windows.Forms.GroupBox();
            this.cb_54_end = new System.Windows.Forms.ComboBox();
            this.label52 = new System.Windows.Forms.Label();
            this.num_54_head_len = new System.Windows.Forms.NumericUpDown();
            this.label51 = new System.Windows.Forms.Label();
            this.cb_54_lenth = new System.Windows.Forms.ComboBox();
            this.label47 = new System.Windows.Forms.Label();
            this.groupBox11 = new System.Windows.Forms.GroupBox();
            this.tc_video = new System.Windows.Forms.TabControl();
            this.tabPage6 = new System.Windows.Forms.TabPage();
            this.label13 = new System.Windows.Forms.Label();
            this.cb_video_device = new System.Windows.Forms.ComboBox();
            this.tabPage8 = new System.Windows.Forms.TabPage();
            this.cb_video_struct = new System.Windows.Forms.CheckBox();
            this.label42 = new System.Windows.Forms.Label();
            this.tb_ip_video = new System.Windows.Forms.TextBox();
            this.bt_open_video = new System.Windows.Forms.Button();
            this.groupBox4 = new System.Windows.Forms.GroupBox();
            this.tc_control = new System.Windows.Forms.TabControl();
            this.tabPage4 = new System.Windows.Forms.TabPage();
            this.cb_com = new System.Windows.Forms.ComboBox();
            this.label1 = new System.Windows.Forms.Label();
            this.cb_bps = new System.Windows.Forms.ComboBox();
            this.label2 = new System.Windows.Forms.Label();
            this.tabPage5 = new System.Windows.Forms.TabPage();
            this.label49 = new System.Windows.Forms.Label();
            this.label48 = new System.Windows.Forms.Label();
            this.label15 = new System.Windows.Forms.Label();
            this.label14 = new System.Windows.Forms.Label();
            this.cb_local_ip = new System.Windows.Forms.ComboBox();
            this.tb_udp_mul_con_port = new System.Windows.Forms.TextBox();
            this.tb_udp_mul_tel_port = new System.Windows.Forms.TextBox();
            this.tb_udp_mul_ip = new System.Windows.Forms.TextBox();
            this.tabPage11 = new System.Windows.Forms.TabPage();
            this.label57 = new System.Windows.Forms.Label();
            this.label56 = new System.Windows.Forms.Label();
            this.label55 = new System.Windows.Forms.Label();
            this.label54 = new System.Windows.Forms.Label();
            this.tb_hi_ip = new System.Windows.Forms.TextBox();
            this.label53 = new System.Windows.Forms.Label();
            this.tabPage1 = new System.Windows.Forms.TabPage();
            this.tabPage7 = new System.Windows.Forms.TabPage();
            this.bt_open_para_set = new System.Windows.Forms.Button();
            this.tb_password = new System.Windows.Forms.TextBox();
            this.bt_joy_connect = new System.Windows.Forms.Button();
            this.tb_joy_sopeed_sen = new System.Windows.Forms.TrackBar();
            this.groupBox10 = new System.Windows.Forms.GroupBox();
            this.label12 = new System.Windows.Forms.Label();
            this.label45 = new System.Windows.Forms.Label();
            this.cb_joy_pitch = new System.Windows.Forms.CheckBox();
            this.cb_joy_yaw = new System.Windows.Forms.CheckBox();
            this.groupBox9 = new System.Windows.Forms.GroupBox();
            this.cb_zoom_far = new System.Windows.Forms.ComboBox();
            this.cb_zoom_near = new System.Windows.Forms.ComboBox();
            this.label44 = new System.Windows.Forms.Label();
            this.label43 = new System.Windows.Forms.Label();
            this.cb_joy_yawmode_bt = new System.Windows.Forms.ComboBox();
            this.cb_joy_gohome_bt = new System.Windows.Forms.ComboBox();
            this.cb_joy_video_bt = new System.Windows.Forms.ComboBox();
            this.cb_joy_track_bt = new System.Windows.Forms.ComboBox();
            this.label41 = new System.Windows.Forms.Label();
            this.label40 = new System.Windows.Forms.Label();
            this.label39 = new System.Windows.Forms.Label();
            this.label38 = new System.Windows.Forms.Label();
            this.label37 = new System.Windows.Forms.Label();
            this.tabPage2 = new System.Windows.Forms.TabPage();
            this.textBox1 = new System.Windows.Forms.TextBox();
            this.bt_pod_save = new System.Windows.Forms.Button();
            this.bt_upgrade = new System.Windows.Forms.Button();
            this.cb_timer_cmd = new System.Windows.Forms.CheckBox();
            this.groupBox5 = new System.Windows.Forms.GroupBox();
            this.num_plane_roll = new System.Windows.Forms.NumericUpDown();
            this.label27 = new System.Windows.Forms.Label();
            this.num_plane_pitch = new System.Windows.Forms.NumericUpDown();
            this.num_plane_yaw = new System.Windows.Forms.NumericUpDown();
            this.label35 = new System.Windows.Forms.Label();
            this.label36 = new System.Windows.Forms.Label();
            this.bt_launch_height = new System.Windows.Forms.Button();
            this.numericUpDown1 = new System.Windows.Forms.NumericUpDown();
            this.label26 = new System.Windows.Forms.Label();
            this.cb_ahrs_send = new System.Windows.Forms.CheckBox();
            this.label19 = new System.Windows.Forms.Label();
            this.dt_ahrs_time = new System.Windows.Forms.DateTimePicker();
            this.num_ahrs_height = new System.Windows.Forms.NumericUpDown();
            this.label18 = new System.Windows.Forms.Label();
            this.num_ahrs_latitude = new System.Windows.Forms.NumericUpDown();
            this.num_ahrx_longitude = new System.Windows.Forms.NumericUpDown();
            this.label17 = new System.Windows.Forms.Label();
            this.label16 = new System.Windows.Forms.Label();
            this.bt_uart_pass_IR = new System.Windows.Forms.Button();
            this.bt_auto_pid = new System.Windows.Forms.Button();
            this.groupBox7 = new System.Windows.Forms.GroupBox();
            this.cb_pid_id = new System.Windows.Forms.ComboBox();
            this.label23 = new System.Windows.Forms.Label();
            this.bt_save_pid = new System.Windows.Forms.Button();
            this.bt_pid_set = new System.Windows.Forms.Button();
            this.tb_pid_d = new System.Windows.Forms.TextBox();
            this.tb_pid_i = new System.Windows.Forms.TextBox();
            this.tb_pid_p = new System.Windows.Forms.TextBox();
            this.label22 = new System.Windows.Forms.Label();
            this.groupBox6 = new System.Windows.Forms.GroupBox();
            this.label21 = new System.Windows.Forms.Label();
            this.label20 = new System.Windows.Forms.Label();
            this.tb_flash_data = new System.Windows.Forms.TextBox();
            this.tb_flash_id = new System.Windows.Forms.TextBox();
            this.bt_uart_pass = new System.Windows.Forms.Button();
            this.bt_pod_offset = new System.Windows.Forms.Button();
            this.bt_ir_correct = new System.Windows.Forms.Button();
            this.bt_send = new System.Windows.Forms.Button();
            this.tb_receive = new System.Windows.Forms.TextBox();
            this.cb_receive_dis = new System.Windows.Forms.CheckBox();
            this.serialPort1 = new System.IO.Ports.SerialPort(this.components);
            this.groupBox8 = new System.Windows.Forms.GroupBox();
            this.lb_zoompos = new System.Windows.Forms.Label();
            this.label46 = new System.Windows.Forms.Label();
            this.lb_height = new System.Windows.Forms.Label();
            this.label34 = new System.Windows.Forms.Label();
            this.lb_lati = new System.Windows.Forms.Label();
            this.lb_longi = new System.Windows.Forms.Label();
            this.label33 = new System.Windows.Forms.Label();
            this.label32 = new System.Windows.Forms.Label();
            this.lb_track_state = new System.Windows.Forms.Label();
            this.label31 = new System.Windows.Forms.Label();
            this.lb_video = new System.Windows.Forms.Label();
            this.label30 = new System.Windows.Forms.Label();
            this.lb_pitch_angle = new System.Windows.Forms.Label();
            this.lb_yaw_angle = new System.Windows.Forms.Label();
            this.label29 = new System.Windows.Forms.Label();
            this.label28 = new System.Windows.Forms.Label();
            this.panel1 = new System.Windows.Forms.Panel();
            this.textBox2 = new System.Windows.Forms.TextBox();
            this.videoSourcePlayer = new System.Windows.Forms.PictureBox();
            this.tb_send = new System.Windows.Forms.TextBox();
            this.bindingSource1 = new System.Windows.Forms.BindingSource(this.components);
            this.label58 = new System.Windows.Forms.Label();
            this.cbb_fuse = new System.Windows.Forms.ComboBox();
            this.groupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.num_pod_pitch_angle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_pod_yaw_angle)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_speed)).BeginInit();
            this.groupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.num_track_sec_speed)).BeginInit();
            this.groupBox3.SuspendLayout();
            this.tabControl2.SuspendLayout();
            this.tabPage9.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.num_zoom_speed)).BeginInit();
            this.tabPage10.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.tabPage3.SuspendLayout();
            this.groupBox12.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.num_54_head_len)).BeginInit();
            this.groupBox11.SuspendLayout();
            this.tc_video.SuspendLayout();
            this.tabPage6.SuspendLayout();
            this.tabPage8.SuspendLayout();
            this.groupBox4.SuspendLayout();
            this.tc_control.SuspendLayout();
            this.tabPage4.SuspendLayout();
            this.tabPage5.SuspendLayout();
            this.tabPage11.SuspendLayout();
            this.tabPage1.SuspendLayout();
            this.tabPage7.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.tb_joy_sopeed_sen)).BeginInit();
            this.groupBox10.SuspendLayout();
            this.groupBox9.SuspendLayout();
            this.tabPage2.SuspendLayout();
            this.groupBox5.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.num_plane_roll)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_plane_pitch)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_plane_yaw)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_ahrs_height)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_ahrs_latitude)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_ahrx_longitude)).BeginInit();
            this.groupBox7.SuspendLayout();
            this.groupBox6.SuspendLayout();
            this.groupBox8.SuspendLayout();
            this.panel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.videoSourcePlayer)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.bindingSource1)).BeginInit();
            this.SuspendLayout();
            // 
            // bt_serial
            // 
            this.bt_serial.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.bt_serial.Location = new System.Drawing.Point(98, 250);
            this.bt_serial.Name = "bt_serial";
            this.bt_serial.Size = new System.Drawing.Size(100, 50);
            this.bt_serial.TabIndex = 4;
            this.bt_serial.Text = "连接";
            this.bt_serial.UseVisualStyleBackColor = true;
            this.bt_serial.Click += new System.EventHandler(this.bt_serial_Click);
            // 
            // groupBox1
            // 
            this.groupBox1.Controls.Add(this.label9);
            this.groupBox1.Controls.Add(this.label7);
            this.groupBox1.Controls.Add(this.bt_pod_yaw_follow_dis);
            this.groupBox1.Controls.Add(this.bt_pod_goto_zero);
            this.groupBox1.Controls.Add(this.num_pod_pitch_angle);
            this.groupBox1.Controls.Add(this.num_pod_yaw_angle);
            this.groupBox1.Controls.Add(this.bt_pod_set_angle);
            this.groupBox1.Controls.Add(this.bt_pod_yaw_follow);
            this.groupBox1.Controls.Add(this.bt_pod_motor_power);
            this.groupBox1.Controls.Add(this.num_speed);
            this.groupBox1.Controls.Add(this.label3);
            this.groupBox1.Controls.Add(this.bt_pod_stop);
            this.groupBox1.Controls.Add(this.bt_pod_left);
            this.groupBox1.Controls.Add(this.bt_pod_down);
            this.groupBox1.Controls.Add(this.bt_pod_right);
            this.groupBox1.Controls.Add(this.bt_pod_up);
            this.groupBox1.Location = new System.Drawing.Point(6, 6);
            this.groupBox1.Name = "groupBox1";
            this.groupBox1.Size = new System.Drawing.Size(337, 347);
            this.groupBox1.TabIndex = 5;
            this.groupBox1.TabStop = false;
            this.groupBox1.Text = "吊舱";
            // 
            // label9
            // 
            this.label9.AutoSize = true;
            this.label9.Location = new System.Drawing.Point(176, 302);
            this.label9.Name = "label9";
            this.label9.Size = new System.Drawing.Size(56, 16);
            this.label9.TabIndex = 19;
            this.label9.Text = "俯仰：";
            // 
            // label7
            // 
            this.label7.AutoSize = true;
            this.label7.Location = new System.Drawing.Point(21, 302);
            this.label7.Name = "label7";
            this.label7.Size = new System.Drawing.Size(56, 16);
            this.label7.TabIndex = 18;
            this.label7.Text = "方位：";
            // 
            // bt_pod_yaw_follow_dis
            // 
            this.bt_pod_yaw_follow_dis.Location = new System.Drawing.Point(232, 173);
            this.bt_pod_yaw_follow_dis.Name = "bt_pod_yaw_follow_dis";
            this.bt_pod_yaw_follow_dis.Size = new System.Drawing.Size(100, 50);
            this.bt_pod_yaw_follow_dis.TabIndex = 17;
            this.bt_pod_yaw_follow_dis.Text = "停止跟随";
            this.bt_pod_yaw_follow_dis.UseVisualStyleBackColor = true;
            this.bt_pod_yaw_follow_dis.Click += new System.EventHandler(this.bt_pod_yaw_follow_dis_Click);
            // 
            // bt_pod_goto_zero
            // 
            this.bt_pod_goto_zero.Location = new System.Drawing.Point(232, 11);
            this.bt_pod_goto_zero.Name = "bt_pod_goto_zero";
            this.bt_pod_goto_zero.Size = new System.Drawing.Size(100, 50);
            this.bt_pod_goto_zero.TabIndex = 15;
            this.bt_pod_goto_zero.Text = "归中";
            this.bt_pod_goto_zero.UseVisualStyleBackColor = true;
            this.bt_pod_goto_zero.Click += new System.EventHandler(this.bt_pod_goto_zero_Click);
            // 
            // num_pod_pitch_angle
            // 
            this.num_pod_pitch_angle.DecimalPlaces = 2;
            this.num_pod_pitch_angle.Location = new System.Drawing.Point(245, 300);
            this.num_pod_pitch_angle.Maximum = new decimal(new int[] { 120, 0, 0, 0 });
            this.num_pod_pitch_angle.Minimum = new decimal(new int[] { 45, 0, 0, -2147483648 });
            this.num_pod_pitch_angle.Name = "num_pod_pitch_angle";
            this.num_pod_pitch_angle.Size = new System.Drawing.Size(58, 26);
            this.num_pod_pitch_angle.TabIndex = 13;
            // 
            // num_pod_yaw_angle
            // 
            this.num_pod_yaw_angle.DecimalPlaces = 2;
            this.num_pod_yaw_angle.Location = new System.Drawing.Point(87, 300);
            this.num_pod_yaw_angle.Maximum = new decimal(new int[] { 180, 0, 0, 0 });
            this.num_pod_yaw_angle.Minimum = new decimal(new int[] { 180, 0, 0, -2147483648 });
            this.num_pod_yaw_angle.Name = "num_pod_yaw_angle";
            this.num_pod_yaw_angle.Size = new System.Drawing.Size(62, 26);
            this.num_pod_yaw_angle.TabIndex = 12;
            // 
            // bt_pod_set_angle
            // 
            this.bt_pod_set_angle.Location = new System.Drawing.Point(232, 227);
            this.bt_pod_set_angle.Name = "bt_pod_set_angle";
            this.bt_pod_set_angle.Size = new System.Drawing.Size(100, 50);
            this.bt_pod_set_angle.TabIndex = 11;
            this.bt_pod_set_angle.Text = "指定角度";
            this.bt_pod_set_angle.UseVisualStyleBackColor = true;
            this.bt_pod_set_angle.Click += new System.EventHandler(this.bt_pod_set_angle_Click);
            // 
            // bt_pod_yaw_follow
            // 
            this.bt_pod_yaw_follow.Location = new System.Drawing.Point(232, 119);
            this.bt_pod_yaw_follow.Name = "bt_pod_yaw_follow";
            this.bt_pod_yaw_follow.Size = new System.Drawing.Size(100, 50);
            this.bt_pod_yaw_follow.TabIndex = 8;
            this.bt_pod_yaw_follow.Text = "方位跟随";
            this.bt_pod_yaw_follow.UseVisualStyleBackColor = true;
            this.bt_pod_yaw_follow.Click += new System.EventHandler(this.bt_pod_yaw_follow_Click);
            // 
            // bt_pod_motor_power
            // 
            this.bt_pod_motor_power.Cursor = System.Windows.Forms.Cursors.Default;
            this.bt_pod_motor_power.Location = new System.Drawing.Point(232, 65);
            this.bt_pod_motor_power.Name = "bt_pod_motor_power";
            this.bt_pod_motor_power.Size = new System.Drawing.Size(100, 50);
            this.bt_pod_motor_power.TabIndex = 7;
            this.bt_pod_motor_power.Text = "关电机";
            this.bt_pod_motor_power.UseVisualStyleBackColor = true;
            this.bt_pod_motor_power.Click += new System.EventHandler(this.bt_pod_motor_power_Click);
            // 
            // num_speed
            // 
            this.num_speed.DecimalPlaces = 2;
            this.num_speed.Location = new System.Drawing.Point(86, 225);
            this.num_speed.Maximum = new decimal(new int[] { 30, 0, 0, 0 });
            this.num_speed.Name = "num_speed";
            this.num_speed.Size = new System.Drawing.Size(68, 26);
            this.num_speed.TabIndex = 6;
            this.num_speed.Value = new decimal(new int[] { 1000, 0, 0, 131072 });
            // 
            // label3
            // 
            this.label3.AutoSize = true;
            this.label3.Location = new System.Drawing.Point(21, 227);
            this.label3.Name = "label3";
            this.label3.Size = new System.Drawing.Size(48, 16);
            this.label3.TabIndex = 5;
            this.label3.Text = "速度:";
            // 
            // bt_pod_stop
            // 
            this.bt_pod_stop.Font = new System.Drawing.Font("宋体", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.bt_pod_stop.Location = new System.Drawing.Point(69, 93);
            this.bt_pod_stop.Name = "bt_pod_stop";
            this.bt_pod_stop.Size = new System.Drawing.Size(65, 52);
            this.bt_pod_stop.TabIndex = 4;
            this.bt_pod_stop.Text = "停止";
            this.bt_pod_stop.UseVisualStyleBackColor = true;
            this.bt_pod_stop.Click += new System.EventHandler(this.bt_pod_stop_Click);
            // 
            // bt_pod_left
            // 
            this.bt_pod_left.Font = new System.Drawing.Font("宋体", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.bt_pod_left.Location = new System.Drawing.Point(2, 93);
            this.bt_pod_left.Name = "bt_pod_left";
            this.bt_pod_left.Size = new System.Drawing.Size(65, 52);
            this.bt_pod_left.TabIndex = 3;
            this.bt_pod_left.Text = "左";
            this.bt_pod_left.UseVisualStyleBackColor = true;
            this.bt_pod_left.Click += new System.EventHandler(this.bt_pod_left_Click);
            // 
            // bt_pod_down
            // 
            this.bt_pod_down.Font = new System.Drawing.Font("宋体", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.bt_pod_down.Location = new System.Drawing.Point(69, 147);
            this.bt_pod_down.Name = "bt_pod_down";
            this.bt_pod_down.Size = new System.Drawing.Size(65, 52);
            this.bt_pod_down.TabIndex = 2;
            this.bt_pod_down.Text = "下";
            this.bt_pod_down.UseVisualStyleBackColor = true;
            this.bt_pod_down.Click += new System.EventHandler(this.bt_pod_down_Click);
            // 
            // bt_pod_right
            // 
            this.bt_pod_right.Font = new System.Drawing.Font("宋体", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.bt_pod_right.Location = new System.Drawing.Point(136, 93);
            this.bt_pod_right.Name = "bt_pod_right";
            this.bt_pod_right.Size = new System.Drawing.Size(65, 52);
            this.bt_pod_right.TabIndex = 1;
            this.bt_pod_right.Text = "右";
            this.bt_pod_right.UseVisualStyleBackColor = true;
            this.bt_pod_right.Click += new System.EventHandler(this.bt_pod_right_Click);
            // 
            // bt_pod_up
            // 
            this.bt_pod_up.Font = new System.Drawing.Font("宋体", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.bt_pod_up.Location = new System.Drawing.Point(69, 39);
            this.bt_pod_up.Name = "bt_pod_up";
            this.bt_pod_up.Size = new System.Drawing.Size(65, 52);
            this.bt_pod_up.TabIndex = 0;
            this.bt_pod_up.Text = "上";
            this.bt_pod_up.UseVisualStyleBackColor = true;
            this.bt_pod_up.Click += new System.EventHandler(this.bt_pod_up_Click);
            // 
            // bt_pod_calib_gyro
            // 
            this.bt_pod_calib_gyro.Location = new System.Drawing.Point(123, 178);
            this.bt_pod_calib_gyro.Name = "bt_pod_calib_gyro";
            this.bt_pod_calib_gyro.Size = new System.Drawing.Size(100, 50);
            this.bt_pod_calib_gyro.TabIndex = 16;
            this.bt_pod_calib_gyro.Text = "陀螺校准";
            this.bt_pod_calib_gyro.UseVisualStyleBackColor = true;
            this.bt_pod_calib_gyro.Click += new System.EventHandler(this.bt_pod_calib_gyro_Click);
            // 
            // bt_pod_protect
            // 
            this.bt_pod_protect.Location = new System.Drawing.Point(222, 178);
            this.bt_pod_protect.Name = "bt_pod_protect";
            this.bt_pod_protect.Size = new System.Drawing.Size(100, 50);
            this.bt_pod_protect.TabIndex = 14;
            this.bt_pod_protect.Text = "收藏";
            this.bt_pod_protect.UseVisualStyleBackColor = true;
            this.bt_pod_protect.Click += new System.EventHandler(this.bt_pod_protect_Click);
            // 
            // groupBox2
            // 
            this.groupBox2.Controls.Add(this.label25);
            this.groupBox2.Controls.Add(this.label24);
            this.groupBox2.Controls.Add(this.tb_track_point_y);
            this.groupBox2.Controls.Add(this.tb_track_point_x);
            this.groupBox2.Controls.Add(this.cb_track_size);
            this.groupBox2.Controls.Add(this.label4);
            this.groupBox2.Controls.Add(this.bt_track_stop);
            this.groupBox2.Controls.Add(this.bt_track_start);
            this.groupBox2.Location = new System.Drawing.Point(6, 359);
            this.groupBox2.Name = "groupBox2";
            this.groupBox2.Size = new System.Drawing.Size(337, 148);
            this.groupBox2.TabIndex = 6;
            this.groupBox2.TabStop = false;
            this.groupBox2.Text = "跟踪";
            // 
            // label25
            // 
            this.label25.AutoSize = true;
            this.label25.Location = new System.Drawing.Point(140, 119);
            this.label25.Name = "label25";
            this.label25.Size = new System.Drawing.Size(24, 16);
            this.label25.TabIndex = 13;
            this.label25.Text = "y:";
            // 
            // label24
            // 
            this.label24.AutoSize = true;
            this.label24.Location = new System.Drawing.Point(35, 121);
            this.label24.Name = "label24";
            this.label24.Size = new System.Drawing.Size(24, 16);
            this.label24.TabIndex = 12;
            this.label24.Text = "x:";
            // 
            // tb_track_point_y
            // 
            this.tb_track_point_y.Location = new System.Drawing.Point(179, 116);
            this.tb_track_point_y.Name = "tb_track_point_y";
            this.tb_track_point_y.Size = new System.Drawing.Size(44, 26);
            this.tb_track_point_y.TabIndex = 11;
            this.tb_track_point_y.Text = "0";
            // 
            // tb_track_point_x
            // 
            this.tb_track_point_x.Location = new System.Drawing.Point(69, 116);
            this.tb_track_point_x.Name = "tb_track_point_x";
            this.tb_track_point_x.Size = new System.Drawing.Size(44, 26);
            this.tb_track_point_x.TabIndex = 10;
            this.tb_track_point_x.Text = "0";
            // 
            // cb_track_size
            // 
            this.cb_track_size.FormattingEnabled = true;
            this.cb_track_size.Items.AddRange(new object[] {
            "自适应",
            "32",
            "64",
            "128"});
            this.cb_track_size.Location = new System.Drawing.Point(113, 79);
            this.cb_track_size.Name = "cb_track_size";
            this.cb_track_size.Size = new System.Drawing.Size(77, 24);
            this.cb_track_size.TabIndex = 3;
            this.cb_track_size.Text = "自适应";
            this.cb_track_size.SelectedIndexChanged += new System.EventHandler(this.cb_track_size_SelectedIndexChanged);
            // 
            // label4
            // 
            this.label4.AutoSize = true;
            this.label4.Location = new System.Drawing.Point(32, 83);
            this.label4.Name = "label4";
            this.label4.Size = new System.Drawing.Size(80, 16);
            this.label4.TabIndex = 2;
            this.label4.Text = "模板尺寸:";
            // 
            // bt_track_stop
            // 
            this.bt_track_stop.Location = new System.Drawing.Point(196, 20);
            this.bt_track_stop.Name = "bt_track_stop";
            this.bt_track_stop.Size = new System.Drawing.Size(113, 50);
            this.bt_track_stop.TabIndex = 1;
            this.bt_track_stop.Text = "停止";
            this.bt_track_stop.UseVisualStyleBackColor = true;
            this.bt_track_stop.Click += new System.EventHandler(this.bt_track_stop_Click);
            // 
            // bt_track_start
            // 
            this.bt_track_start.Location = new System.Drawing.Point(30, 20);
            this.bt_track_start.Name = "bt_track_start";
            this.bt_track_start.Size = new System.Drawing.Size(100, 50);
            this.bt_track_start.TabIndex = 0;
            this.bt_track_start.Text = "确认";
            this.bt_track_start.UseVisualStyleBackColor = true;
            this.bt_track_start.Click += new System.EventHandler(this.bt_track_start_Click);
            // 
            // num_track_sec_speed
            // 
            this.num_track_sec_speed.Location = new System.Drawing.Point(119, 102);
            this.num_track_sec_speed.Maximum = new decimal(new int[] { 15, 0, 0, 0 });
            this.num_track_sec_speed.Name = "num_track_sec_speed";
            this.num_track_sec_speed.Size = new System.Drawing.Size(46, 26);
            this.num_track_sec_speed.TabIndex = 9;
            this.num_track_sec_speed.Value = new decimal(new int[] { 1, 0, 0, 0 });
            // 
            // groupBox3
            // 
            this.groupBox3.Controls.Add(this.tabControl2);
            this.groupBox3.Location = new System.Drawing.Point(6, 513);
            this.groupBox3.Name = "groupBox3";
            this.groupBox3.Size = new System.Drawing.Size(337, 295);
            this.groupBox3.TabIndex = 7;
            this.groupBox3.TabStop = false;
            this.groupBox3.Text = "图像";
            // 
            // tabControl2
            // 
            this.tabControl2.Controls.Add(this.tabPage9);
            this.tabControl2.Controls.Add(this.tabPage10);
            this.tabControl2.Location = new System.Drawing.Point(0, 25);
            this.tabControl2.Name = "tabControl2";
            this.tabControl2.SelectedIndex = 0;
            this.tabControl2.Size = new System.Drawing.Size(331, 264);
            this.tabControl2.TabIndex = 23;
            // 
            // tabPage9
            // 
            this.tabPage9.Controls.Add(this.cbb_fuse);
            this.tabPage9.Controls.Add(this.label58);
            this.tabPage9.Controls.Add(this.num_zoom_speed);
            this.tabPage9.Controls.Add(this.label5);
            this.tabPage9.Controls.Add(this.bt_kj_defog);
            this.tabPage9.Controls.Add(this.bt_kj_recoder);
            this.tabPage9.Controls.Add(this.label6);
            this.tabPage9.Controls.Add(this.bt_kj_photo);
            this.tabPage9.Controls.Add(this.bt_kj_zoom_far);
            this.tabPage9.Controls.Add(this.bt_kj_zoom_near);
            this.tabPage9.Controls.Add(this.cb_imag_sw);
            this.tabPage9.Controls.Add(this.label10);
            this.tabPage9.Controls.Add(this.cb_ir_color);
            this.tabPage9.Location = new System.Drawing.Point(4, 26);
            this.tabPage9.Name = "tabPage9";
            this.tabPage9.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage9.Size = new System.Drawing.Size(323, 234);
            this.tabPage9.TabIndex = 0;
            this.tabPage9.Text = "常用功能";
            this.tabPage9.UseVisualStyleBackColor = true;
            // 
            // num_zoom_speed
            // 
            this.num_zoom_speed.Location = new System.Drawing.Point(183, 117);
            this.num_zoom_speed.Maximum = new decimal(new int[] { 7, 0, 0, 0 });
            this.num_zoom_speed.Minimum = new decimal(new int[] { 1, 0, 0, 0 });
            this.num_zoom_speed.Name = "num_zoom_speed";
            this.num_zoom_speed.Size = new System.Drawing.Size(45, 26);
            this.num_zoom_speed.TabIndex = 21;
            this.num_zoom_speed.Value = new decimal(new int[] { 4, 0, 0, 0 });
            // 
            // label5
            // 
            this.label5.AutoSize = true;
            this.label5.Location = new System.Drawing.Point(12, 11);
            this.label5.Name = "label5";
            this.label5.Size = new System.Drawing.Size(88, 16);
            this.label5.TabIndex = 0;
            this.label5.Text = "视频切换：";
            // 
            // bt_kj_defog
            // 
            this.bt_kj_defog.Location = new System.Drawing.Point(227, 178);
            this.bt_kj_defog.Name = "bt_kj_defog";
            this.bt_kj_defog.Size = new System.Drawing.Size(88, 50);
            this.bt_kj_defog.TabIndex = 11;
            this.bt_kj_defog.Text = "透雾关";
            this.bt_kj_defog.UseVisualStyleBackColor = true;
            this.bt_kj_defog.Click += new System.EventHandler(this.bt_kj_defog_Click);
            // 
            // bt_kj_recoder
            // 
            this.bt_kj_recoder.Location = new System.Drawing.Point(115, 178);
            this.bt_kj_recoder.Name = "bt_kj_recoder";
            this.bt_kj_recoder.Size = new System.Drawing.Size(88, 50);
            this.bt_kj_recoder.TabIndex = 10;
            this.bt_kj_recoder.Text = "开始录像";
            this.bt_kj_recoder.UseVisualStyleBackColor = true;
            this.bt_kj_recoder.Click += new System.EventHandler(this.bt_kj_recoder_Click);
            // 
            // label6
            // 
            this.label6.AutoSize = true;
            this.label6.Location = new System.Drawing.Point(12, 115);
            this.label6.Name = "label6";
            this.label6.Size = new System.Drawing.Size(56, 16);
            this.label6.TabIndex = 1;
            this.label6.Text = "变倍：";
            // 
            // bt_kj_photo
            // 
            this.bt_kj_photo.Location = new System.Drawing.Point(3, 178);
            this.bt_kj_photo.Name = "bt_kj_photo";
            this.bt_kj_photo.Size = new System.Drawing.Size(88, 50);
            this.bt_kj_photo.TabIndex = 9;
            this.bt_kj_photo.Text = "拍照";
            this.bt_kj_photo.UseVisualStyleBackColor = true;
            this.bt_kj_photo.Click += new System.EventHandler(this.bt_kj_photo_Click);
            // 
            // bt_kj_zoom_far
            // 
            this.bt_kj_zoom_far.Location = new System.Drawing.Point(115, 107);
            this.bt_kj_zoom_far.Name = "bt_kj_zoom_far";
            this.bt_kj_zoom_far.Size = new System.Drawing.Size(58, 41);
            this.bt_kj_zoom_far.TabIndex = 0;
            this.bt_kj_zoom_far.Text = "+";
            this.bt_kj_zoom_far.UseVisualStyleBackColor = true;
            this.bt_kj_zoom_far.Click += new System.EventHandler(this.bt_kj_zoom_far_Click);
            this.bt_kj_zoom_far.MouseDown += new System.Windows.Forms.MouseEventHandler(this.bt_kj_zoom_far_MouseDown);
            // 
            // bt_kj_zoom_near
            // 
            this.bt_kj_zoom_near.Location = new System.Drawing.Point(241, 107);
            this.bt_kj_zoom_near.Name = "bt_kj_zoom_near";
            this.bt_kj_zoom_near.Size = new System.Drawing.Size(58, 41);
            this.bt_kj_zoom_near.TabIndex = 2;
            this.bt_kj_zoom_near.Text = "-";
            this.bt_kj_zoom_near.UseVisualStyleBackColor = true;
            this.bt_kj_zoom_near.Click += new System.EventHandler(this.bt_kj_zoom_near_Click);
            this.bt_kj_zoom_near.MouseDown += new System.Windows.Forms.MouseEventHandler(this.bt_kj_zoom_near_MouseDown);
            // 
            // cb_imag_sw
            // 
            this.cb_imag_sw.FormattingEnabled = true;
            this.cb_imag_sw.Items.AddRange(new object[] {
            "可见",
            "红外",
            "可见+红外",
            "红外+可见",
            "2K"});
            this.cb_imag_sw.Location = new System.Drawing.Point(125, 8);
            this.cb_imag_sw.Name = "cb_imag_sw";
            this.cb_imag_sw.Size = new System.Drawing.Size(121, 24);
            this.cb_imag_sw.TabIndex = 1;
            this.cb_imag_sw.Text = "可见+红外";
            this.cb_imag_sw.SelectedIndexChanged += new System.EventHandler(this.cb_imag_sw_SelectedIndexChanged);
            // 
            // label10
            // 
            this.label10.AutoSize = true;
            this.label10.Location = new System.Drawing.Point(12, 41);
            this.label10.Name = "label10";
            this.label10.Size = new System.Drawing.Size(88, 16);
            this.label10.TabIndex = 18;
            this.label10.Text = "红外色彩：";
            // 
            // cb_ir_color
            // 
            this.cb_ir_color.FormattingEnabled = true;
            this.cb_ir_color.Items.AddRange(new object[] {
            "白热",
            "融合伪彩"});
            this.cb_ir_color.Location = new System.Drawing.Point(125, 38);
            this.cb_ir_color.Name = "cb_ir_color";
            this.cb_ir_color.Size = new System.Drawing.Size(121, 24);
            this.cb_ir_color.TabIndex = 19;
            this.cb_ir_color.Text = "白热";
            this.cb_ir_color.SelectedIndexChanged += new System.EventHandler(this.cb_ir_color_SelectedIndexChanged);
            // 
            // tabPage10
            // 
            this.tabPage10.Controls.Add(this.label8);
            this.tabPage10.Controls.Add(this.bt_kj_color_re);
            this.tabPage10.Controls.Add(this.bt_kj_bright_dark);
            this.tabPage10.Controls.Add(this.bt_kj_color_add);
            this.tabPage10.Controls.Add(this.bt_kj_bright_light);
            this.tabPage10.Controls.Add(this.label50);
            this.tabPage10.Controls.Add(this.bt_kj_contrast_add);
            this.tabPage10.Controls.Add(this.label11);
            this.tabPage10.Controls.Add(this.bt_kj_contrast_re);
            this.tabPage10.Location = new System.Drawing.Point(4, 26);
            this.tabPage10.Name = "tabPage10";
            this.tabPage10.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage10.Size = new System.Drawing.Size(323, 234);
            this.tabPage10.TabIndex = 1;
            this.tabPage10.Text = "机芯参数设置";
            this.tabPage10.UseVisualStyleBackColor = true;
            // 
            // label8
            // 
            this.label8.AutoSize = true;
            this.label8.Location = new System.Drawing.Point(6, 13);
            this.label8.Name = "label8";
            this.label8.Size = new System.Drawing.Size(56, 16);
            this.label8.TabIndex = 6;
            this.label8.Text = "亮度：";
            // 
            // bt_kj_color_re
            // 
            this.bt_kj_color_re.Location = new System.Drawing.Point(197, 79);
            this.bt_kj_color_re.Name = "bt_kj_color_re";
            this.bt_kj_color_re.Size = new System.Drawing.Size(48, 32);
            this.bt_kj_color_re.TabIndex = 22;
            this.bt_kj_color_re.Text = "-";
            this.bt_kj_color_re.UseVisualStyleBackColor = true;
            this.bt_kj_color_re.Click += new System.EventHandler(this.bt_kj_color_re_Click);
            // 
            // bt_kj_bright_dark
            // 
            this.bt_kj_bright_dark.Location = new System.Drawing.Point(197, 5);
            this.bt_kj_bright_dark.Name = "bt_kj_bright_dark";
            this.bt_kj_bright_dark.Size = new System.Drawing.Size(48, 32);
            this.bt_kj_bright_dark.TabIndex = 7;
            this.bt_kj_bright_dark.Text = "-";
            this.bt_kj_bright_dark.UseVisualStyleBackColor = true;
            this.bt_kj_bright_dark.Click += new System.EventHandler(this.bt_kj_bright_dark_Click);
            // 
            // bt_kj_color_add
            // 
            this.bt_kj_color_add.Location = new System.Drawing.Point(119, 79);
            this.bt_kj_color_add.Name = "bt_kj_color_add";
            this.bt_kj_color_add.Size = new System.Drawing.Size(48, 32);
            this.bt_kj_color_add.TabIndex = 21;
            this.bt_kj_color_add.Text = "+";
            this.bt_kj_color_add.UseVisualStyleBackColor = true;
            this.bt_kj_color_add.Click += new System.EventHandler(this.bt_kj_color_add_Click);
            // 
            // bt_kj_bright_light
            // 
            this.bt_kj_bright_light.Location = new System.Drawing.Point(119, 5);
            this.bt_kj_bright_light.Name = "bt_kj_bright_light";
            this.bt_kj_bright_light.Size = new System.Drawing.Size(48, 32);
            this.bt_kj_bright_light.TabIndex = 8;
            this.bt_kj_bright_light.Text = "+";
            this.bt_kj_bright_light.UseVisualStyleBackColor = true;
            this.bt_kj_bright_light.Click += new System.EventHandler(this.bt_kj_bright_light_Click);
            // 
            // label50
            // 
            this.label50.AutoSize = true;
            this.label50.Location = new System.Drawing.Point(6, 87);
            this.label50.Name = "label50";
            this.label50.Size = new System.Drawing.Size(56, 16);
            this.label50.TabIndex = 20;
            this.label50.Text = "色彩：";
            // 
            // bt_kj_contrast_add
            // 
            this.bt_kj_contrast_add.Location = new System.Drawing.Point(119, 42);
            this.bt_kj_contrast_add.Name = "bt_kj_contrast_add";
            this.bt_kj_contrast_add.Size = new System.Drawing.Size(48, 32);
            this.bt_kj_contrast_add.TabIndex = 9;
            this.bt_kj_contrast_add.Text = "+";
            this.bt_kj_contrast_add.UseVisualStyleBackColor = true;
            this.bt_kj_contrast_add.Click += new System.EventHandler(this.bt_kj_contrast_add_Click);
            // 
            // label11
            // 
            this.label11.AutoSize = true;
            this.label11.Location = new System.Drawing.Point(6, 50);
            this.label11.Name = "label11";
            this.label11.Size = new System.Drawing.Size(72, 16);
            this.label11.TabIndex = 10;
            this.label11.Text = "对比度：";
            // 
            // bt_kj_contrast_re
            // 
            this.bt_kj_contrast_re.Location = new System.Drawing.Point(197, 42);
            this.bt_kj_contrast_re.Name = "bt_kj_contrast_re";
            this.bt_kj_contrast_re.Size = new System.Drawing.Size(48, 32);
            this.bt_kj_contrast_re.TabIndex = 11;
            this.bt_kj_contrast_re.Text = "-";
            this.bt_kj_contrast_re.UseVisualStyleBackColor = true;
            this.bt_kj_contrast_re.Click += new System.EventHandler(this.bt_kj_contrast_re_Click);
            // 
            // tabControl1
            // 
            this.tabControl1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.tabControl1.Controls.Add(this.tabPage3);
            this.tabControl1.Controls.Add(this.tabPage1);
            this.tabControl1.Controls.Add(this.tabPage7);
            this.tabControl1.Controls.Add(this.tabPage2);
            this.tabControl1.Location = new System.Drawing.Point(1522, 12);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(357, 844);
            this.tabControl1.TabIndex = 8;
            // 
            // tabPage3
            // 
            this.tabPage3.Controls.Add(this.groupBox12);
            this.tabPage3.Controls.Add(this.groupBox11);
            this.tabPage3.Controls.Add(this.groupBox4);
            this.tabPage3.Font = new System.Drawing.Font("宋体", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.tabPage3.Location = new System.Drawing.Point(4, 26);
            this.tabPage3.Name = "tabPage3";
            this.tabPage3.Size = new System.Drawing.Size(349, 814);
            this.tabPage3.TabIndex = 3;
            this.tabPage3.Text = "连接";
            this.tabPage3.UseVisualStyleBackColor = true;
            // 
            // groupBox12
            // 
            this.groupBox12.Controls.Add(this.cb_54_end);
            this.groupBox12.Controls.Add(this.label52);
            this.groupBox12.Controls.Add(this.num_54_head_len);
            this.groupBox12.Controls.Add(this.label51);
            this.groupBox12.Controls.Add(this.cb_54_lenth);
            this.groupBox12.Controls.Add(this.label47);
            this.groupBox12.Location = new System.Drawing.Point(5, 612);
            this.groupBox12.Name = "groupBox12";
            this.groupBox12.Size = new System.Drawing.Size(323, 143);
            this.groupBox12.TabIndex = 17;
            this.groupBox12.TabStop = false;
            this.groupBox12.Text = "视频数据帧结构";
            // 
            // cb_54_end
            // 
            this.cb_54_end.FormattingEnabled = true;
            this.cb_54_end.Items.AddRange(new object[] {
            "无",
            "6F"});
            this.cb_54_end.Location = new System.Drawing.Point(74, 102);
            this.cb_54_end.Name = "cb_54_end";
            this.cb_54_end.Size = new System.Drawing.Size(121, 24);
            this.cb_54_end.TabIndex = 7;
            this.cb_54_end.Text = "无";
            // 
            // label52
            // 
            this.label52.AutoSize = true;
            this.label52.Location = new System.Drawing.Point(12, 105);
            this.label52.Name = "label52";
            this.label52.Size = new System.Drawing.Size(56, 16);
            this.label52.TabIndex = 6;
            this.label52.Text = "帧尾：";
            // 
            // num_54_head_len
            // 
            this.num_54_head_len.Location = new System.Drawing.Point(105, 70);
            this.num_54_head_len.Maximum = new decimal(new int[] { 20, 0, 0, 0 });
            this.num_54_head_len.Minimum = new decimal(new int[] { 2, 0, 0, 0 });
            this.num_54_head_len.Name = "num_54_head_len";
            this.num_54_head_len.Size = new System.Drawing.Size(91, 26);
            this.num_54_head_len.TabIndex = 5;
            this.num_54_head_len.Value = new decimal(new int[] { 3, 0, 0, 0 });
            // 
            // label51
            // 
            this.label51.AutoSize = true;
            this.label51.Location = new System.Drawing.Point(12, 72);
            this.label51.Name = "label51";
            this.label51.Size = new System.Drawing.Size(88, 16);
            this.label51.TabIndex = 4;
            this.label51.Text = "帧头长度：";
            // 
            // cb_54_lenth
            // 
            this.cb_54_lenth.FormattingEnabled = true;
            this.cb_54_lenth.Items.AddRange(new object[] {
            "128",
            "256"});
            this.cb_54_lenth.Location = new System.Drawing.Point(75, 31);
            this.cb_54_lenth.Name = "cb_54_lenth";
            this.cb_54_lenth.Size = new System.Drawing.Size(121, 24);
            this.cb_54_lenth.TabIndex = 1;
            this.cb_54_lenth.Text = "256";
            // 
            // label47
            // 
            this.label47.AutoSize = true;
            this.label47.Location = new System.Drawing.Point(12, 36);
            this.label47.Name = "label47";
            this.label47.Size = new System.Drawing.Size(56, 16);
            this.label47.TabIndex = 0;
            this.label47.Text = "帧长：";
            // 
            // groupBox11
            // 
            this.groupBox11.Controls.Add(this.tc_video);
            this.groupBox11.Controls.Add(this.bt_open_video);
            this.groupBox11.Location = new System.Drawing.Point(5, 354);
            this.groupBox11.Name = "groupBox11";
            this.groupBox11.Size = new System.Drawing.Size(321, 252);
            this.groupBox11.TabIndex = 16;
            this.groupBox11.TabStop = false;
            this.groupBox11.Text = "视频";
            // 
            // tc_video
            // 
            this.tc_video.Controls.Add(this.tabPage6);
            this.tc_video.Controls.Add(this.tabPage8);
            this.tc_video.DataBindings.Add(new System.Windows.Forms.Binding("SelectedIndex", global::pod.Properties.Settings.Default, "tc_video_index", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.tc_video.Location = new System.Drawing.Point(2, 37);
            this.tc_video.Name = "tc_video";
            this.tc_video.SelectedIndex = global::pod.Properties.Settings.Default.tc_video_index;
            this.tc_video.Size = new System.Drawing.Size(315, 130);
            this.tc_video.TabIndex = 15;
            // 
            // tabPage6
            // 
            this.tabPage6.Controls.Add(this.label13);
            this.tabPage6.Controls.Add(this.cb_video_device);
            this.tabPage6.Location = new System.Drawing.Point(4, 26);
            this.tabPage6.Name = "tabPage6";
            this.tabPage6.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage6.Size = new System.Drawing.Size(307, 100);
            this.tabPage6.TabIndex = 0;
            this.tabPage6.Text = "usb采集卡";
            this.tabPage6.UseVisualStyleBackColor = true;
            // 
            // label13
            // 
            this.label13.AutoSize = true;
            this.label13.Location = new System.Drawing.Point(6, 33);
            this.label13.Name = "label13";
            this.label13.Size = new System.Drawing.Size(72, 16);
            this.label13.TabIndex = 4;
            this.label13.Text = "视频源：";
            // 
            // cb_video_device
            // 
            this.cb_video_device.FormattingEnabled = true;
            this.cb_video_device.Location = new System.Drawing.Point(92, 30);
            this.cb_video_device.Name = "cb_video_device";
            this.cb_video_device.Size = new System.Drawing.Size(193, 24);
            this.cb_video_device.TabIndex = 3;
            this.cb_video_device.DropDown += new System.EventHandler(this.cb_video_device_DropDown);
            // 
            // tabPage8
            // 
            this.tabPage8.Controls.Add(this.cb_video_struct);
            this.tabPage8.Controls.Add(this.label42);
            this.tabPage8.Controls.Add(this.tb_ip_video);
            this.tabPage8.Location = new System.Drawing.Point(4, 26);
            this.tabPage8.Name = "tabPage8";
            this.tabPage8.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage8.Size = new System.Drawing.Size(307, 100);
            this.tabPage8.TabIndex = 1;
            this.tabPage8.Text = "网络视频";
            this.tabPage8.UseVisualStyleBackColor = true;
            // 
            // cb_video_struct
            // 
            this.cb_video_struct.AutoSize = true;
            this.cb_video_struct.Location = new System.Drawing.Point(10, 74);
            this.cb_video_struct.Name = "cb_video_struct";
            this.cb_video_struct.Size = new System.Drawing.Size(107, 20);
            this.cb_video_struct.TabIndex = 24;
            this.cb_video_struct.Text = "解析帧结构";
            this.cb_video_struct.UseVisualStyleBackColor = true;
            // 
            // label42
            // 
            this.label42.AutoSize = true;
            this.label42.Location = new System.Drawing.Point(6, 38);
            this.label42.Name = "label42";
            this.label42.Size = new System.Drawing.Size(32, 16);
            this.label42.TabIndex = 23;
            this.label42.Text = "IP:";
            // 
            // tb_ip_video
            // 
            this.tb_ip_video.DataBindings.Add(new System.Windows.Forms.Binding("Text", global::pod.Properties.Settings.Default, "tb_ip_video_text", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.tb_ip_video.Location = new System.Drawing.Point(54, 35);
            this.tb_ip_video.Name = "tb_ip_video";
            this.tb_ip_video.Size = new System.Drawing.Size(247, 26);
            this.tb_ip_video.TabIndex = 22;
            this.tb_ip_video.Text = global::pod.Properties.Settings.Default.tb_ip_video_text;
            // 
            // bt_open_video
            // 
            this.bt_open_video.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.bt_open_video.Location = new System.Drawing.Point(98, 190);
            this.bt_open_video.Name = "bt_open_video";
            this.bt_open_video.Size = new System.Drawing.Size(100, 50);
            this.bt_open_video.TabIndex = 14;
            this.bt_open_video.Text = "打开视频";
            this.bt_open_video.UseVisualStyleBackColor = true;
            this.bt_open_video.Click += new System.EventHandler(this.bt_open_video_Click);
            // 
            // groupBox4
            // 
            this.groupBox4.Controls.Add(this.tc_control);
            this.groupBox4.Controls.Add(this.bt_serial);
            this.groupBox4.Location = new System.Drawing.Point(5, 25);
            this.groupBox4.Name = "groupBox4";
            this.groupBox4.Size = new System.Drawing.Size(323, 323);
            this.groupBox4.TabIndex = 15;
            this.groupBox4.TabStop = false;
            this.groupBox4.Text = "控制";
            // 
            // tc_control
            // 
            this.tc_control.Controls.Add(this.tabPage4);
            this.tc_control.Controls.Add(this.tabPage5);
            this.tc_control.Controls.Add(this.tabPage11);
            this.tc_control.DataBindings.Add(new System.Windows.Forms.Binding("SelectedIndex", global::pod.Properties.Settings.Default, "tc_control_index", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.tc_control.Location = new System.Drawing.Point(6, 37);
            this.tc_control.Name = "tc_control";
            this.tc_control.SelectedIndex = global::pod.Properties.Settings.Default.tc_control_index;
            this.tc_control.Size = new System.Drawing.Size(311, 196);
            this.tc_control.TabIndex = 5;
            // 
            // tabPage4
            // 
            this.tabPage4.Controls.Add(this.cb_com);
            this.tabPage4.Controls.Add(this.label1);
            this.tabPage4.Controls.Add(this.cb_bps);
            this.tabPage4.Controls.Add(this.label2);
            this.tabPage4.Location = new System.Drawing.Point(4, 26);
            this.tabPage4.Name = "tabPage4";
            this.tabPage4.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage4.Size = new System.Drawing.Size(303, 166);
            this.tabPage4.TabIndex = 0;
            this.tabPage4.Text = "串口";
            this.tabPage4.UseVisualStyleBackColor = true;
            // 
            // cb_com
            // 
            this.cb_com.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.cb_com.FormattingEnabled = true;
            this.cb_com.Location = new System.Drawing.Point(123, 39);
            this.cb_com.Name = "cb_com";
            this.cb_com.Size = new System.Drawing.Size(106, 24);
            this.cb_com.TabIndex = 1;
            this.cb_com.DropDown += new System.EventHandler(this.cb_com_DropDown);
            // 
            // label1
            // 
            this.label1.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.label1.AutoSize = true;
            this.label1.Location = new System.Drawing.Point(33, 42);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(48, 16);
            this.label1.TabIndex = 0;
            this.label1.Text = "串口:";
            // 
            // cb_bps
            // 
            this.cb_bps.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.cb_bps.FormattingEnabled = true;
            this.cb_bps.Items.AddRange(new object[] {
            "9600",
            "19200",
            "38400",
            "57600",
            "115200",
            "230400",
            "921600"});
            this.cb_bps.Location = new System.Drawing.Point(123, 84);
            this.cb_bps.Name = "cb_bps";
            this.cb_bps.Size = new System.Drawing.Size(106, 24);
            this.cb_bps.TabIndex = 3;
            // 
            // label2
            // 
            this.label2.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Top | System.Windows.Forms.AnchorStyles.Right)));
            this.label2.AutoSize = true;
            this.label2.Location = new System.Drawing.Point(33, 87);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(72, 16);
            this.label2.TabIndex = 2;
            this.label2.Text = "波特率：";
            // 
            // tabPage5
            // 
            this.tabPage5.Controls.Add(this.label49);
            this.tabPage5.Controls.Add(this.label48);
            this.tabPage5.Controls.Add(this.label15);
            this.tabPage5.Controls.Add(this.label14);
            this.tabPage5.Controls.Add(this.cb_local_ip);
            this.tabPage5.Controls.Add(this.tb_udp_mul_con_port);
            this.tabPage5.Controls.Add(this.tb_udp_mul_tel_port);
            this.tabPage5.Controls.Add(this.tb_udp_mul_ip);
            this.tabPage5.Location = new System.Drawing.Point(4, 26);
            this.tabPage5.Name = "tabPage5";
            this.tabPage5.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage5.Size = new System.Drawing.Size(303, 166);
            this.tabPage5.TabIndex = 1;
            this.tabPage5.Text = "UDP组播";
            this.tabPage5.UseVisualStyleBackColor = true;
            // 
            // label49
            // 
            this.label49.AutoSize = true;
            this.label49.Location = new System.Drawing.Point(21, 107);
            this.label49.Name = "label49";
            this.label49.Size = new System.Drawing.Size(88, 16);
            this.label49.TabIndex = 15;
            this.label49.Text = "本机地址：";
            // 
            // label48
            // 
            this.label48.AutoSize = true;
            this.label48.Location = new System.Drawing.Point(21, 78);
            this.label48.Name = "label48";
            this.label48.Size = new System.Drawing.Size(88, 16);
            this.label48.TabIndex = 14;
            this.label48.Text = "控制端口：";
            // 
            // label15
            // 
            this.label15.AutoSize = true;
            this.label15.Location = new System.Drawing.Point(21, 48);
            this.label15.Name = "label15";
            this.label15.Size = new System.Drawing.Size(88, 16);
            this.label15.TabIndex = 13;
            this.label15.Text = "遥测端口：";
            // 
            // label14
            // 
            this.label14.AutoSize = true;
            this.label14.Location = new System.Drawing.Point(21, 18);
            this.label14.Name = "label14";
            this.label14.Size = new System.Drawing.Size(88, 16);
            this.label14.TabIndex = 12;
            this.label14.Text = "组播地址：";
            // 
            // cb_local_ip
            // 
            this.cb_local_ip.FormattingEnabled = true;
            this.cb_local_ip.Location = new System.Drawing.Point(120, 104);
            this.cb_local_ip.Name = "cb_local_ip";
            this.cb_local_ip.Size = new System.Drawing.Size(147, 24);
            this.cb_local_ip.TabIndex = 11;
            this.cb_local_ip.DropDown += new System.EventHandler(this.cb_local_ip_DropDown);
            // 
            // tb_udp_mul_con_port
            // 
            this.tb_udp_mul_con_port.DataBindings.Add(new System.Windows.Forms.Binding("Text", global::pod.Properties.Settings.Default, "tb_udp_mul_con_port", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.tb_udp_mul_con_port.Location = new System.Drawing.Point(120, 75);
            this.tb_udp_mul_con_port.Name = "tb_udp_mul_con_port";
            this.tb_udp_mul_con_port.Size = new System.Drawing.Size(67, 26);
            this.tb_udp_mul_con_port.TabIndex = 10;
            this.tb_udp_mul_con_port.Text = global::pod.Properties.Settings.Default.tb_udp_mul_con_port;
            // 
            // tb_udp_mul_tel_port
            // 
            this.tb_udp_mul_tel_port.DataBindings.Add(new System.Windows.Forms.Binding("Text", global::pod.Properties.Settings.Default, "tb_udp_mul_tel_port", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.tb_udp_mul_tel_port.Location = new System.Drawing.Point(120, 45);
            this.tb_udp_mul_tel_port.Name = "tb_udp_mul_tel_port";
            this.tb_udp_mul_tel_port.Size = new System.Drawing.Size(67, 26);
            this.tb_udp_mul_tel_port.TabIndex = 9;
            this.tb_udp_mul_tel_port.Text = global::pod.Properties.Settings.Default.tb_udp_mul_tel_port;
            // 
            // tb_udp_mul_ip
            // 
            this.tb_udp_mul_ip.DataBindings.Add(new System.Windows.Forms.Binding("Text", global::pod.Properties.Settings.Default, "tb_udp_mul_ip", true, System.Windows.Forms.DataSourceUpdateMode.OnPropertyChanged));
            this.tb_udp_mul_ip.Location = new System.Drawing.Point(120, 15);
            this.tb_udp_mul_ip.Name = "tb_udp_mul_ip";
            this.tb_udp_mul_ip.Size = new System.Drawing.Size(135, 26);
            this.tb_udp_mul_ip.TabIndex = 8;
            this.tb_udp_mul_ip.Text = global::pod.Properties.Settings.Default.tb_udp_mul_ip;
            // 
            // tabPage11
            // 
            this.tabPage11.Controls.Add(this.label57);
            this.tabPage11.Controls.Add(this.label56);
            this.tabPage11.Controls.Add(this.label55);
            this.tabPage11.Controls.Add(this.label54);
            this.tabPage11.Controls.Add(this.tb_hi_ip);
            this.tabPage11.Controls.Add(this.label53);
            this.tabPage11.Location = new System.Drawing.Point(4, 26);
            this.tabPage11.Name = "tabPage11";
            this.tabPage11.Size = new System.Drawing.Size(303, 166);
            this.tabPage11.TabIndex = 2;
            this.tabPage11.Text = "吊舱网口";
            this.tabPage11.UseVisualStyleBackColor = true;
            // 
            // label57
            // 
            this.label57.AutoSize = true;
            this.label57.Location = new System.Drawing.Point(104, 92);
            this.label57.Name = "label57";
            this.label57.Size = new System.Drawing.Size(40, 16);
            this.label57.TabIndex = 5;
            this.label57.Text = "2000";
            // 
            // label56
            // 
            this.label56.AutoSize = true;
            this.label56.Location = new System.Drawing.Point(11, 92);
            this.label56.Name = "label56";
            this.label56.Size = new System.Drawing.Size(80, 16);
            this.label56.TabIndex = 4;
            this.label56.Text = "本机端口:";
            // 
            // label55
            // 
            this.label55.AutoSize = true;
            this.label55.Location = new System.Drawing.Point(104, 58);
            this.label55.Name = "label55";
            this.label55.Size = new System.Drawing.Size(40, 16);
            this.label55.TabIndex = 3;
            this.label55.Text = "2000";
            // 
            // label54
            // 
            this.label54.AutoSize = true;
            this.label54.Location = new System.Drawing.Point(11, 58);
            this.label54.Name = "label54";
            this.label54.Size = new System.Drawing.Size(80, 16);
            this.label54.TabIndex = 2;
            this.label54.Text = "目标端口:";
            // 
            // tb_hi_ip
            // 
            this.tb_hi_ip.Location = new System.Drawing.Point(107, 19);
            this.tb_hi_ip.Name = "tb_hi_ip";
            this.tb_hi_ip.Size = new System.Drawing.Size(130, 26);
            this.tb_hi_ip.TabIndex = 1;
            this.tb_hi_ip.Text = "192.168.2.119";
            // 
            // label53
            // 
            this.label53.AutoSize = true;
            this.label53.Location = new System.Drawing.Point(11, 22);
            this.label53.Name = "label53";
            this.label53.Size = new System.Drawing.Size(64, 16);
            this.label53.TabIndex = 0;
            this.label53.Text = "目标IP:";
            // 
            // tabPage1
            // 
            this.tabPage1.Controls.Add(this.groupBox1);
            this.tabPage1.Controls.Add(this.groupBox3);
            this.tabPage1.Controls.Add(this.groupBox2);
            this.tabPage1.Location = new System.Drawing.Point(4, 26);
            this.tabPage1.Name = "tabPage1";
            this.tabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage1.Size = new System.Drawing.Size(349, 814);
            this.tabPage1.TabIndex = 0;
            this.tabPage1.Text = "常用控制";
            this.tabPage1.UseVisualStyleBackColor = true;
            // 
            // tabPage7
            // 
            this.tabPage7.Controls.Add(this.bt_open_para_set);
            this.tabPage7.Controls.Add(this.tb_password);
            this.tabPage7.Controls.Add(this.bt_joy_connect);
            this.tabPage7.Controls.Add(this.tb_joy_sopeed_sen);
            this.tabPage7.Controls.Add(this.groupBox10);
            this.tabPage7.Controls.Add(this.groupBox9);
            this.tabPage7.Controls.Add(this.label37);
            this.tabPage7.Location = new System.Drawing.Point(4, 26);
            this.tabPage7.Name = "tabPage7";
            this.tabPage7.Size = new System.Drawing.Size(349, 814);
            this.tabPage7.TabIndex = 2;
            this.tabPage7.Text = "摇杆设置";
            this.tabPage7.UseVisualStyleBackColor = true;
            // 
            // bt_open_para_set
            // 
            this.bt_open_para_set.Location = new System.Drawing.Point(54, 750);
            this.bt_open_para_set.Name = "bt_open_para_set";
            this.bt_open_para_set.Size = new System.Drawing.Size(100, 37);
            this.bt_open_para_set.TabIndex = 11;
            this.bt_open_para_set.Text = "参数设置";
            this.bt_open_para_set.UseVisualStyleBackColor = true;
            this.bt_open_para_set.Click += new System.EventHandler(this.bt_open_para_set_Click);
            // 
            // tb_password
            // 
            this.tb_password.Location = new System.Drawing.Point(54, 699);
            this.tb_password.Name = "tb_password";
            this.tb_password.Size = new System.Drawing.Size(100, 26);
            this.tb_password.TabIndex = 10;
            // 
            // bt_joy_connect
            // 
            this.bt_joy_connect.Location = new System.Drawing.Point(16, 42);
            this.bt_joy_connect.Name = "bt_joy_connect";
            this.bt_joy_connect.Size = new System.Drawing.Size(102, 45);
            this.bt_joy_connect.TabIndex = 9;
            this.bt_joy_connect.Text = "连接摇杆";
            this.bt_joy_connect.UseVisualStyleBackColor = true;
            this.bt_joy_connect.Click += new System.EventHandler(this.bt_joy_connect_Click);
            // 
            // tb_joy_sopeed_sen
            // 
            this.tb_joy_sopeed_sen.Location = new System.Drawing.Point(92, 109);
            this.tb_joy_sopeed_sen.Maximum = 40;
            this.tb_joy_sopeed_sen.Name = "tb_joy_sopeed_sen";
            this.tb_joy_sopeed_sen.Size = new System.Drawing.Size(250, 45);
            this.tb_joy_sopeed_sen.TabIndex = 8;
            this.tb_joy_sopeed_sen.Value = 20;
            // 
            // groupBox10
            // 
            this.groupBox10.Controls.Add(this.label12);
            this.groupBox10.Controls.Add(this.label45);
            this.groupBox10.Controls.Add(this.cb_joy_pitch);
            this.groupBox10.Controls.Add(this.cb_joy_yaw);
            this.groupBox10.Controls.Add(this.num_track_sec_speed);
            this.groupBox10.Location = new System.Drawing.Point(16, 178);
            this.groupBox10.Name = "groupBox10";
            this.groupBox10.Size = new System.Drawing.Size(326, 133);
            this.groupBox10.TabIndex = 7;
            this.groupBox10.TabStop = false;
            this.groupBox10.Text = "摇杆功能";
            // 
            // label12
            // 
            this.label12.AutoSize = true;
            this.label12.Location = new System.Drawing.Point(9, 104);
            this.label12.Name = "label12";
            this.label12.Size = new System.Drawing.Size(104, 16);
            this.label12.TabIndex = 10;
            this.label12.Text = "光标灵敏度：";
            // 
            // label45
            // 
            this.label45.AutoSize = true;
            this.label45.Location = new System.Drawing.Point(9, 30);
            this.label45.Name = "label45";
            this.label45.Size = new System.Drawing.Size(56, 16);
            this.label45.TabIndex = 7;
            this.label45.Text = "方向：";
            // 
            // cb_joy_pitch
            // 
            this.cb_joy_pitch.AutoSize = true;
            this.cb_joy_pitch.Location = new System.Drawing.Point(76, 55);
            this.cb_joy_pitch.Name = "cb_joy_pitch";
            this.cb_joy_pitch.Size = new System.Drawing.Size(91, 20);
            this.cb_joy_pitch.TabIndex = 6;
            this.cb_joy_pitch.Text = "俯仰取反";
            this.cb_joy_pitch.UseVisualStyleBackColor = true;
            // 
            // cb_joy_yaw
            // 
            this.cb_joy_yaw.AutoSize = true;
            this.cb_joy_yaw.Location = new System.Drawing.Point(76, 30);
            this.cb_joy_yaw.Name = "cb_joy_yaw";
            this.cb_joy_yaw.Size = new System.Drawing.Size(91, 20);
            this.cb_joy_yaw.TabIndex = 5;
            this.cb_joy_yaw.Text = "方位取反";
            this.cb_joy_yaw.UseVisualStyleBackColor = true;
            // 
            // groupBox9
            // 
            this.groupBox9.Controls.Add(this.cb_zoom_far);
            this.groupBox9.Controls.Add(this.cb_zoom_near);
            this.groupBox9.Controls.Add(this.label44);
            this.groupBox9.Controls.Add(this.label43);
            this.groupBox9.Controls.Add(this.cb_joy_yawmode_bt);
            this.groupBox9.Controls.Add(this.cb_joy_gohome_bt);
            this.groupBox9.Controls.Add(this.cb_joy_video_bt);
            this.groupBox9.Controls.Add(this.cb_joy_track_bt);
            this.groupBox9.Controls.Add(this.label41);
            this.groupBox9.Controls.Add(this.label40);
            this.groupBox9.Controls.Add(this.label39);
            this.groupBox9.Controls.Add(this.label38);
            this.groupBox9.Location = new System.Drawing.Point(16, 317);
            this.groupBox9.Name = "groupBox9";
            this.groupBox9.Size = new System.Drawing.Size(328, 376);
            this.groupBox9.TabIndex = 3;
            this.groupBox9.TabStop = false;
            this.groupBox9.Text = "按键功能";
            // 
            // cb_zoom_far
            // 
            this.cb_zoom_far.FormattingEnabled = true;
            this.cb_zoom_far.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cb_zoom_far.Items.AddRange(new object[] {
            "按键1",
            "按键2",
            "按键3",
            "按键4",
            "按键5",
            "按键6",
            "按键7",
            "按键8"});
            this.cb_zoom_far.Location = new System.Drawing.Point(107, 92);
            this.cb_zoom_far.Name = "cb_zoom_far";
            this.cb_zoom_far.Size = new System.Drawing.Size(95, 24);
            this.cb_zoom_far.TabIndex = 13;
            this.cb_zoom_far.Text = "按键3";
            // 
            // cb_zoom_near
            // 
            this.cb_zoom_near.FormattingEnabled = true;
            this.cb_zoom_near.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cb_zoom_near.Items.AddRange(new object[] {
            "按键1",
            "按键2",
            "按键3",
            "按键4",
            "按键5",
            "按键6",
            "按键7",
            "按键8"});
            this.cb_zoom_near.Location = new System.Drawing.Point(107, 128);
            this.cb_zoom_near.Name = "cb_zoom_near";
            this.cb_zoom_near.Size = new System.Drawing.Size(95, 24);
            this.cb_zoom_near.TabIndex = 12;
            this.cb_zoom_near.Text = "按键4";
            // 
            // label44
            // 
            this.label44.AutoSize = true;
            this.label44.Location = new System.Drawing.Point(9, 133);
            this.label44.Name = "label44";
            this.label44.Size = new System.Drawing.Size(72, 16);
            this.label44.TabIndex = 11;
            this.label44.Text = "变焦近：";
            // 
            // label43
            // 
            this.label43.AutoSize = true;
            this.label43.Location = new System.Drawing.Point(9, 98);
            this.label43.Name = "label43";
            this.label43.Size = new System.Drawing.Size(72, 16);
            this.label43.TabIndex = 10;
            this.label43.Text = "变焦远：";
            // 
            // cb_joy_yawmode_bt
            // 
            this.cb_joy_yawmode_bt.FormattingEnabled = true;
            this.cb_joy_yawmode_bt.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cb_joy_yawmode_bt.Items.AddRange(new object[] {
            "按键1",
            "按键2",
            "按键3",
            "按键4",
            "按键5",
            "按键6",
            "按键7",
            "按键8"});
            this.cb_joy_yawmode_bt.Location = new System.Drawing.Point(107, 200);
            this.cb_joy_yawmode_bt.Name = "cb_joy_yawmode_bt";
            this.cb_joy_yawmode_bt.Size = new System.Drawing.Size(95, 24);
            this.cb_joy_yawmode_bt.TabIndex = 9;
            this.cb_joy_yawmode_bt.Text = "按键6";
            // 
            // cb_joy_gohome_bt
            // 
            this.cb_joy_gohome_bt.FormattingEnabled = true;
            this.cb_joy_gohome_bt.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cb_joy_gohome_bt.Items.AddRange(new object[] {
            "按键1",
            "按键2",
            "按键3",
            "按键4",
            "按键5",
            "按键6",
            "按键7",
            "按键8"});
            this.cb_joy_gohome_bt.Location = new System.Drawing.Point(107, 164);
            this.cb_joy_gohome_bt.Name = "cb_joy_gohome_bt";
            this.cb_joy_gohome_bt.Size = new System.Drawing.Size(95, 24);
            this.cb_joy_gohome_bt.TabIndex = 8;
            this.cb_joy_gohome_bt.Text = "按键5";
            // 
            // cb_joy_video_bt
            // 
            this.cb_joy_video_bt.FormattingEnabled = true;
            this.cb_joy_video_bt.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cb_joy_video_bt.Items.AddRange(new object[] {
            "按键1",
            "按键2",
            "按键3",
            "按键4",
            "按键5",
            "按键6",
            "按键7",
            "按键8"});
            this.cb_joy_video_bt.Location = new System.Drawing.Point(107, 56);
            this.cb_joy_video_bt.Name = "cb_joy_video_bt";
            this.cb_joy_video_bt.Size = new System.Drawing.Size(95, 24);
            this.cb_joy_video_bt.TabIndex = 7;
            this.cb_joy_video_bt.Text = "按键2";
            // 
            // cb_joy_track_bt
            // 
            this.cb_joy_track_bt.FormattingEnabled = true;
            this.cb_joy_track_bt.ImeMode = System.Windows.Forms.ImeMode.Off;
            this.cb_joy_track_bt.Items.AddRange(new object[] {
            "按键1",
            "按键2",
            "按键3",
            "按键4",
            "按键5",
            "按键6",
            "按键7",
            "按键8"});
            this.cb_joy_track_bt.Location = new System.Drawing.Point(107, 20);
            this.cb_joy_track_bt.Name = "cb_joy_track_bt";
            this.cb_joy_track_bt.Size = new System.Drawing.Size(95, 24);
            this.cb_joy_track_bt.TabIndex = 6;
            this.cb_joy_track_bt.Text = "按键1";
            // 
            // label41
            // 
            this.label41.AutoSize = true;
            this.label41.Location = new System.Drawing.Point(11, 203);
            this.label41.Name = "label41";
            this.label41.Size = new System.Drawing.Size(88, 16);
            this.label41.TabIndex = 5;
            this.label41.Text = "稳定模式：";
            // 
            // label40
            // 
            this.label40.AutoSize = true;
            this.label40.Location = new System.Drawing.Point(9, 168);
            this.label40.Name = "label40";
            this.label40.Size = new System.Drawing.Size(56, 16);
            this.label40.TabIndex = 4;
            this.label40.Text = "归中：";
            // 
            // label39
            // 
            this.label39.AutoSize = true;
            this.label39.Location = new System.Drawing.Point(9, 63);
            this.label39.Name = "label39";
            this.label39.Size = new System.Drawing.Size(88, 16);
            this.label39.TabIndex = 3;
            this.label39.Text = "视频切换：";
            // 
            // label38
            // 
            this.label38.AutoSize = true;
            this.label38.Location = new System.Drawing.Point(9, 28);
            this.label38.Name = "label38";
            this.label38.Size = new System.Drawing.Size(56, 16);
            this.label38.TabIndex = 2;
            this.label38.Text = "跟踪：";
            // 
            // label37
            // 
            this.label37.AutoSize = true;
            this.label37.Location = new System.Drawing.Point(14, 125);
            this.label37.Name = "label37";
            this.label37.Size = new System.Drawing.Size(72, 16);
            this.label37.TabIndex = 0;
            this.label37.Text = "灵敏度：";
            // 
            // tabPage2
            // 
            this.tabPage2.Controls.Add(this.textBox1);
            this.tabPage2.Controls.Add(this.bt_pod_protect);
            this.tabPage2.Controls.Add(this.bt_pod_calib_gyro);
            this.tabPage2.Controls.Add(this.bt_pod_save);
            this.tabPage2.Controls.Add(this.bt_upgrade);
            this.tabPage2.Controls.Add(this.cb_timer_cmd);
            this.tabPage2.Controls.Add(this.groupBox5);
            this.tabPage2.Controls.Add(this.bt_uart_pass_IR);
            this.tabPage2.Controls.Add(this.bt_auto_pid);
            this.tabPage2.Controls.Add(this.groupBox7);
            this.tabPage2.Controls.Add(this.groupBox6);
            this.tabPage2.Controls.Add(this.bt_uart_pass);
            this.tabPage2.Controls.Add(this.bt_pod_offset);
            this.tabPage2.Controls.Add(this.bt_ir_correct);
            this.tabPage2.Location = new System.Drawing.Point(4, 26);
            this.tabPage2.Name = "tabPage2";
            this.tabPage2.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage2.Size = new System.Drawing.Size(349, 814);
            this.tabPage2.TabIndex = 1;
            this.tabPage2.Text = "参数设置";
            this.tabPage2.UseVisualStyleBackColor = true;
            // 
            // textBox1
            // 
            this.textBox1.Location = new System.Drawing.Point(8, 6);
            this.textBox1.Multiline = true;
            this.textBox1.Name = "textBox1";
            this.textBox1.ReadOnly = true;
            this.textBox1.Size = new System.Drawing.Size(335, 52);
            this.textBox1.TabIndex = 13;
            this.textBox1.Text = "在没有专业人员指导的情况下，请勿设置本页参数";
            // 
            // bt_pod_save
            // 
            this.bt_pod_save.Location = new System.Drawing.Point(222, 73);
            this.bt_pod_save.Name = "bt_pod_save";
            this.bt_pod_save.Size = new System.Drawing.Size(100, 50);
            this.bt_pod_save.TabIndex = 10;
            this.bt_pod_save.Text = "保存参数";
            this.bt_pod_save.UseVisualStyleBackColor = true;
            this.bt_pod_save.Click += new System.EventHandler(this.bt_pod_save_Click);
            // 
            // bt_upgrade
            // 
            this.bt_upgrade.Location = new System.Drawing.Point(19, 73);
            this.bt_upgrade.Name = "bt_upgrade";
            this.bt_upgrade.Size = new System.Drawing.Size(100, 50);
            this.bt_upgrade.TabIndex = 12;
            this.bt_upgrade.Text = "升级固件";
            this.bt_upgrade.UseVisualStyleBackColor = true;
            this.bt_upgrade.Click += new System.EventHandler(this.bt_upgrade_Click);
            // 
            // cb_timer_cmd
            // 
            this.cb_timer_cmd.AutoSize = true;
            this.cb_timer_cmd.Checked = true;
            this.cb_timer_cmd.CheckState = System.Windows.Forms.CheckState.Checked;
            this.cb_timer_cmd.Location = new System.Drawing.Point(20, 237);
            this.cb_timer_cmd.Name = "cb_timer_cmd";
            this.cb_timer_cmd.Size = new System.Drawing.Size(123, 20);
            this.cb_timer_cmd.TabIndex = 11;
            this.cb_timer_cmd.Text = "周期命令发送";
            this.cb_timer_cmd.UseVisualStyleBackColor = true;
            // 
            // groupBox5
            // 
            this.groupBox5.Controls.Add(this.num_plane_roll);
            this.groupBox5.Controls.Add(this.label27);
            this.groupBox5.Controls.Add(this.num_plane_pitch);
            this.groupBox5.Controls.Add(this.num_plane_yaw);
            this.groupBox5.Controls.Add(this.label35);
            this.groupBox5.Controls.Add(this.label36);
            this.groupBox5.Controls.Add(this.bt_launch_height);
            this.groupBox5.Controls.Add(this.numericUpDown1);
            this.groupBox5.Controls.Add(this.label26);
            this.groupBox5.Controls.Add(this.cb_ahrs_send);
            this.groupBox5.Controls.Add(this.label19);
            this.groupBox5.Controls.Add(this.dt_ahrs_time);
            this.groupBox5.Controls.Add(this.num_ahrs_height);
            this.groupBox5.Controls.Add(this.label18);
            this.groupBox5.Controls.Add(this.num_ahrs_latitude);
            this.groupBox5.Controls.Add(this.num_ahrx_longitude);
            this.groupBox5.Controls.Add(this.label17);
            this.groupBox5.Controls.Add(this.label16);
            this.groupBox5.Location = new System.Drawing.Point(8, 567);
            this.groupBox5.Name = "groupBox5";
            this.groupBox5.Size = new System.Drawing.Size(332, 241);
            this.groupBox5.TabIndex = 4;
            this.groupBox5.TabStop = false;
            this.groupBox5.Text = "AHRS";
            // 
            // num_plane_roll
            // 
            this.num_plane_roll.Location = new System.Drawing.Point(222, 75);
            this.num_plane_roll.Name = "num_plane_roll";
            this.num_plane_roll.Size = new System.Drawing.Size(101, 26);
            this.num_plane_roll.TabIndex = 16;
            // 
            // label27
            // 
            this.label27.AutoSize = true;
            this.label27.Location = new System.Drawing.Point(168, 49);
            this.label27.Name = "label27";
            this.label27.Size = new System.Drawing.Size(48, 16);
            this.label27.TabIndex = 15;
            this.label27.Text = "俯仰:";
            // 
            // num_plane_pitch
            // 
            this.num_plane_pitch.Location = new System.Drawing.Point(222, 47);
            this.num_plane_pitch.Name = "num_plane_pitch";
            this.num_plane_pitch.Size = new System.Drawing.Size(101, 26);
            this.num_plane_pitch.TabIndex = 14;
            // 
            // num_plane_yaw
            // 
            this.num_plane_yaw.Location = new System.Drawing.Point(222, 14);
            this.num_plane_yaw.Name = "num_plane_yaw";
            this.num_plane_yaw.Size = new System.Drawing.Size(101, 26);
            this.num_plane_yaw.TabIndex = 13;
            // 
            // label35
            // 
            this.label35.AutoSize = true;
            this.label35.Location = new System.Drawing.Point(168, 79);
            this.label35.Name = "label35";
            this.label35.Size = new System.Drawing.Size(48, 16);
            this.label35.TabIndex = 12;
            this.label35.Text = "横滚:";
            // 
            // label36
            // 
            this.label36.AutoSize = true;
            this.label36.Location = new System.Drawing.Point(168, 19);
            this.label36.Name = "label36";
            this.label36.Size = new System.Drawing.Size(48, 16);
            this.label36.TabIndex = 11;
            this.label36.Text = "航向:";
            // 
            // bt_launch_height
            // 
            this.bt_launch_height.Location = new System.Drawing.Point(216, 158);
            this.bt_launch_height.Name = "bt_launch_height";
            this.bt_launch_height.Size = new System.Drawing.Size(100, 50);
            this.bt_launch_height.TabIndex = 10;
            this.bt_launch_height.Text = "设置起飞高度";
            this.bt_launch_height.UseVisualStyleBackColor = true;
            // 
            // numericUpDown1
            // 
            this.numericUpDown1.Location = new System.Drawing.Point(95, 173);
            this.numericUpDown1.Name = "numericUpDown1";
            this.numericUpDown1.Size = new System.Drawing.Size(95, 26);
            this.numericUpDown1.TabIndex = 9;
            // 
            // label26
            // 
            this.label26.AutoSize = true;
            this.label26.Location = new System.Drawing.Point(13, 175);
            this.label26.Name = "label26";
            this.label26.Size = new System.Drawing.Size(72, 16);
            this.label26.TabIndex = 8;
            this.label26.Text = "gpshead:";
            // 
            // cb_ahrs_send
            // 
            this.cb_ahrs_send.AutoSize = true;
            this.cb_ahrs_send.Location = new System.Drawing.Point(214, 124);
            this.cb_ahrs_send.Name = "cb_ahrs_send";
            this.cb_ahrs_send.Size = new System.Drawing.Size(91, 20);
            this.cb_ahrs_send.TabIndex = 7;
            this.cb_ahrs_send.Text = "定时发送";
            this.cb_ahrs_send.UseVisualStyleBackColor = true;
            // 
            // label19
            // 
            this.label19.AutoSize = true;
            this.label19.Location = new System.Drawing.Point(17, 124);
            this.label19.Name = "label19";
            this.label19.Size = new System.Drawing.Size(48, 16);
            this.label19.TabIndex = 6;
            this.label19.Text = "时间:";
            // 
            // dt_ahrs_time
            // 
            this.dt_ahrs_time.Format = System.Windows.Forms.DateTimePickerFormat.Time;
            this.dt_ahrs_time.Location = new System.Drawing.Point(79, 118);
            this.dt_ahrs_time.Name = "dt_ahrs_time";
            this.dt_ahrs_time.Size = new System.Drawing.Size(95, 26);
            this.dt_ahrs_time.TabIndex = 5;
            // 
            // num_ahrs_height
            // 
            this.num_ahrs_height.Location = new System.Drawing.Point(59, 75);
            this.num_ahrs_height.Name = "num_ahrs_height";
            this.num_ahrs_height.Size = new System.Drawing.Size(101, 26);
            this.num_ahrs_height.TabIndex = 5;
            // 
            // label18
            // 
            this.label18.AutoSize = true;
            this.label18.Location = new System.Drawing.Point(6, 79);
            this.label18.Name = "label18";
            this.label18.Size = new System.Drawing.Size(48, 16);
            this.label18.TabIndex = 4;
            this.label18.Text = "高度:";
            // 
            // num_ahrs_latitude
            // 
            this.num_ahrs_latitude.Location = new System.Drawing.Point(59, 48);
            this.num_ahrs_latitude.Name = "num_ahrs_latitude";
            this.num_ahrs_latitude.Size = new System.Drawing.Size(101, 26);
            this.num_ahrs_latitude.TabIndex = 3;
            // 
            // num_ahrx_longitude
            // 
            this.num_ahrx_longitude.Location = new System.Drawing.Point(59, 17);
            this.num_ahrx_longitude.Name = "num_ahrx_longitude";
            this.num_ahrx_longitude.Size = new System.Drawing.Size(101, 26);
            this.num_ahrx_longitude.TabIndex = 2;
            // 
            // label17
            // 
            this.label17.AutoSize = true;
            this.label17.Location = new System.Drawing.Point(7, 54);
            this.label17.Name = "label17";
            this.label17.Size = new System.Drawing.Size(48, 16);
            this.label17.TabIndex = 1;
            this.label17.Text = "纬度:";
            // 
            // label16
            // 
            this.label16.AutoSize = true;
            this.label16.Location = new System.Drawing.Point(7, 21);
            this.label16.Name = "label16";
            this.label16.Size = new System.Drawing.Size(48, 16);
            this.label16.TabIndex = 0;
            this.label16.Text = "经度:";
            // 
            // bt_uart_pass_IR
            // 
            this.bt_uart_pass_IR.Location = new System.Drawing.Point(19, 177);
            this.bt_uart_pass_IR.Name = "bt_uart_pass_IR";
            this.bt_uart_pass_IR.Size = new System.Drawing.Size(100, 50);
            this.bt_uart_pass_IR.TabIndex = 10;
            this.bt_uart_pass_IR.Text = "红外串口透传";
            this.bt_uart_pass_IR.UseVisualStyleBackColor = true;
            this.bt_uart_pass_IR.Click += new System.EventHandler(this.bt_uart_pass_IR_Click);
            // 
            // bt_auto_pid
            // 
            this.bt_auto_pid.Location = new System.Drawing.Point(19, 125);
            this.bt_auto_pid.Name = "bt_auto_pid";
            this.bt_auto_pid.Size = new System.Drawing.Size(100, 50);
            this.bt_auto_pid.TabIndex = 9;
            this.bt_auto_pid.Text = "自动设置pid";
            this.bt_auto_pid.UseVisualStyleBackColor = true;
            this.bt_auto_pid.Click += new System.EventHandler(this.bt_auto_pid_Click);
            // 
            // groupBox7
            // 
            this.groupBox7.Controls.Add(this.cb_pid_id);
            this.groupBox7.Controls.Add(this.label23);
            this.groupBox7.Controls.Add(this.bt_save_pid);
            this.groupBox7.Controls.Add(this.bt_pid_set);
            this.groupBox7.Controls.Add(this.tb_pid_d);
            this.groupBox7.Controls.Add(this.tb_pid_i);
            this.groupBox7.Controls.Add(this.tb_pid_p);
            this.groupBox7.Controls.Add(this.label22);
            this.groupBox7.Location = new System.Drawing.Point(8, 369);
            this.groupBox7.Name = "groupBox7";
            this.groupBox7.Size = new System.Drawing.Size(326, 164);
            this.groupBox7.TabIndex = 8;
            this.groupBox7.TabStop = false;
            this.groupBox7.Text = "跟踪pid参数设置";
            // 
            // cb_pid_id
            // 
            this.cb_pid_id.FormattingEnabled = true;
            this.cb_pid_id.Items.AddRange(new object[] {
            "1",
            "2",
            "3",
            "4",
            "5",
            "6"});
            this.cb_pid_id.Location = new System.Drawing.Point(50, 23);
            this.cb_pid_id.Name = "cb_pid_id";
            this.cb_pid_id.Size = new System.Drawing.Size(121, 24);
            this.cb_pid_id.TabIndex = 11;
            this.cb_pid_id.Text = "1";
            // 
            // label23
            // 
            this.label23.AutoSize = true;
            this.label23.Location = new System.Drawing.Point(9, 27);
            this.label23.Name = "label23";
            this.label23.Size = new System.Drawing.Size(40, 16);
            this.label23.TabIndex = 10;
            this.label23.Text = "id：";
            // 
            // bt_save_pid
            // 
            this.bt_save_pid.Location = new System.Drawing.Point(187, 99);
            this.bt_save_pid.Name = "bt_save_pid";
            this.bt_save_pid.Size = new System.Drawing.Size(100, 50);
            this.bt_save_pid.TabIndex = 9;
            this.bt_save_pid.Text = "保存";
            this.bt_save_pid.UseVisualStyleBackColor = true;
            this.bt_save_pid.Click += new System.EventHandler(this.bt_save_pid_Click);
            // 
            // bt_pid_set
            // 
            this.bt_pid_set.Location = new System.Drawing.Point(12, 99);
            this.bt_pid_set.Name = "bt_pid_set";
            this.bt_pid_set.Size = new System.Drawing.Size(100, 50);
            this.bt_pid_set.TabIndex = 8;
            this.bt_pid_set.Text = "设置";
            this.bt_pid_set.UseVisualStyleBackColor = true;
            this.bt_pid_set.Click += new System.EventHandler(this.bt_pid_set_Click);
            // 
            // tb_pid_d
            // 
            this.tb_pid_d.Location = new System.Drawing.Point(200, 60);
            this.tb_pid_d.Name = "tb_pid_d";
            this.tb_pid_d.Size = new System.Drawing.Size(50, 26);
            this.tb_pid_d.TabIndex = 3;
            this.tb_pid_d.Text = "0.0";
            // 
            // tb_pid_i
            // 
            this.tb_pid_i.Location = new System.Drawing.Point(125, 60);
            this.tb_pid_i.Name = "tb_pid_i";
            this.tb_pid_i.Size = new System.Drawing.Size(50, 26);
            this.tb_pid_i.TabIndex = 2;
            this.tb_pid_i.Text = "0.0";
            // 
            // tb_pid_p
            // 
            this.tb_pid_p.Location = new System.Drawing.Point(50, 60);
            this.tb_pid_p.Name = "tb_pid_p";
            this.tb_pid_p.Size = new System.Drawing.Size(50, 26);
            this.tb_pid_p.TabIndex = 1;
            this.tb_pid_p.Text = "0.0";
            // 
            // label22
            // 
            this.label22.AutoSize = true;
            this.label22.Location = new System.Drawing.Point(9, 63);
            this.label22.Name = "label22";
            this.label22.Size = new System.Drawing.Size(40, 16);
            this.label22.TabIndex = 0;
            this.label22.Text = "pid:";
            // 
            // groupBox6
            // 
            this.groupBox6.Controls.Add(this.label21);
            this.groupBox6.Controls.Add(this.label20);
            this.groupBox6.Controls.Add(this.tb_flash_data);
            this.groupBox6.Controls.Add(this.tb_flash_id);
            this.groupBox6.Location = new System.Drawing.Point(8, 263);
            this.groupBox6.Name = "groupBox6";
            this.groupBox6.Size = new System.Drawing.Size(326, 100);
            this.groupBox6.TabIndex = 7;
            this.groupBox6.TabStop = false;
            this.groupBox6.Text = "flash参数设置";
            // 
            // label21
            // 
            this.label21.AutoSize = true;
            this.label21.Location = new System.Drawing.Point(9, 53);
            this.label21.Name = "label21";
            this.label21.Size = new System.Drawing.Size(48, 16);
            this.label21.TabIndex = 3;
            this.label21.Text = "DATA:";
            this.label21.DoubleClick += new System.EventHandler(this.Set_Flash_Param);
            // 
            // label20
            // 
            this.label20.AutoSize = true;
            this.label20.Location = new System.Drawing.Point(7, 25);
            this.label20.Name = "label20";
            this.label20.Size = new System.Drawing.Size(32, 16);
            this.label20.TabIndex = 2;
            this.label20.Text = "ID:";
            // 
            // tb_flash_data
            // 
            this.tb_flash_data.Location = new System.Drawing.Point(71, 50);
            this.tb_flash_data.Name = "tb_flash_data";
            this.tb_flash_data.Size = new System.Drawing.Size(100, 26);
            this.tb_flash_data.TabIndex = 1;
            // 
            // tb_flash_id
            // 
            this.tb_flash_id.Location = new System.Drawing.Point(71, 22);
            this.tb_flash_id.Name = "tb_flash_id";
            this.tb_flash_id.Size = new System.Drawing.Size(100, 26);
            this.tb_flash_id.TabIndex = 0;
            // 
            // bt_uart_pass
            // 
            this.bt_uart_pass.Location = new System.Drawing.Point(222, 125);
            this.bt_uart_pass.Name = "bt_uart_pass";
            this.bt_uart_pass.Size = new System.Drawing.Size(100, 50);
            this.bt_uart_pass.TabIndex = 6;
            this.bt_uart_pass.Text = "串口透传";
            this.bt_uart_pass.UseVisualStyleBackColor = true;
            this.bt_uart_pass.Click += new System.EventHandler(this.bt_uart_pass_Click);
            // 
            // bt_pod_offset
            // 
            this.bt_pod_offset.Location = new System.Drawing.Point(121, 73);
            this.bt_pod_offset.Name = "bt_pod_offset";
            this.bt_pod_offset.Size = new System.Drawing.Size(100, 50);
            this.bt_pod_offset.TabIndex = 3;
            this.bt_pod_offset.Text = "设置零位";
            this.bt_pod_offset.UseVisualStyleBackColor = true;
            this.bt_pod_offset.Click += new System.EventHandler(this.bt_pod_offset_Click);
            // 
            // bt_ir_correct
            // 
            this.bt_ir_correct.Location = new System.Drawing.Point(121, 125);
            this.bt_ir_correct.Name = "bt_ir_correct";
            this.bt_ir_correct.Size = new System.Drawing.Size(100, 50);
            this.bt_ir_correct.TabIndex = 0;
            this.bt_ir_correct.Text = "红外档快门";
            this.bt_ir_correct.UseVisualStyleBackColor = true;
            this.bt_ir_correct.Click += new System.EventHandler(this.bt_ir_correct_Click);
            // 
            // bt_send
            // 
            this.bt_send.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.bt_send.Location = new System.Drawing.Point(1795, 923);
            this.bt_send.Name = "bt_send";
            this.bt_send.Size = new System.Drawing.Size(75, 42);
            this.bt_send.TabIndex = 10;
            this.bt_send.Text = "发送";
            this.bt_send.UseVisualStyleBackColor = true;
            this.bt_send.Visible = false;
            this.bt_send.Click += new System.EventHandler(this.bt_send_Click);
            // 
            // tb_receive
            // 
            this.tb_receive.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.tb_receive.Location = new System.Drawing.Point(1419, 896);
            this.tb_receive.Multiline = true;
            this.tb_receive.Name = "tb_receive";
            this.tb_receive.Size = new System.Drawing.Size(118, 73);
            this.tb_receive.TabIndex = 11;
            this.tb_receive.Visible = false;
            // 
            // cb_receive_dis
            // 
            this.cb_receive_dis.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.cb_receive_dis.AutoSize = true;
            this.cb_receive_dis.Location = new System.Drawing.Point(1555, 949);
            this.cb_receive_dis.Name = "cb_receive_dis";
            this.cb_receive_dis.Size = new System.Drawing.Size(91, 20);
            this.cb_receive_dis.TabIndex = 12;
            this.cb_receive_dis.Text = "接收显示";
            this.cb_receive_dis.UseVisualStyleBackColor = true;
            this.cb_receive_dis.Visible = false;
            // 
            // groupBox8
            // 
            this.groupBox8.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.groupBox8.Controls.Add(this.lb_zoompos);
            this.groupBox8.Controls.Add(this.label46);
            this.groupBox8.Controls.Add(this.lb_height);
            this.groupBox8.Controls.Add(this.label34);
            this.groupBox8.Controls.Add(this.lb_lati);
            this.groupBox8.Controls.Add(this.lb_longi);
            this.groupBox8.Controls.Add(this.label33);
            this.groupBox8.Controls.Add(this.label32);
            this.groupBox8.Controls.Add(this.lb_track_state);
            this.groupBox8.Controls.Add(this.label31);
            this.groupBox8.Controls.Add(this.lb_video);
            this.groupBox8.Controls.Add(this.label30);
            this.groupBox8.Controls.Add(this.lb_pitch_angle);
            this.groupBox8.Controls.Add(this.lb_yaw_angle);
            this.groupBox8.Controls.Add(this.label29);
            this.groupBox8.Controls.Add(this.label28);
            this.groupBox8.Location = new System.Drawing.Point(12, 880);
            this.groupBox8.Name = "groupBox8";
            this.groupBox8.Size = new System.Drawing.Size(1095, 98);
            this.groupBox8.TabIndex = 19;
            this.groupBox8.TabStop = false;
            this.groupBox8.Text = "工作状态";
            // 
            // lb_zoompos
            // 
            this.lb_zoompos.AutoSize = true;
            this.lb_zoompos.Location = new System.Drawing.Point(926, 59);
            this.lb_zoompos.Name = "lb_zoompos";
            this.lb_zoompos.Size = new System.Drawing.Size(32, 16);
            this.lb_zoompos.TabIndex = 15;
            this.lb_zoompos.Text = "0.0";
            // 
            // label46
            // 
            this.label46.AutoSize = true;
            this.label46.Location = new System.Drawing.Point(832, 59);
            this.label46.Name = "label46";
            this.label46.Size = new System.Drawing.Size(88, 16);
            this.label46.TabIndex = 14;
            this.label46.Text = "变焦倍数：";
            // 
            // lb_height
            // 
            this.lb_height.AutoSize = true;
            this.lb_height.Location = new System.Drawing.Point(926, 31);
            this.lb_height.Name = "lb_height";
            this.lb_height.Size = new System.Drawing.Size(32, 16);
            this.lb_height.TabIndex = 13;
            this.lb_height.Text = "0.0";
            // 
            // label34
            // 
            this.label34.AutoSize = true;
            this.label34.Location = new System.Drawing.Point(832, 31);
            this.label34.Name = "label34";
            this.label34.Size = new System.Drawing.Size(88, 16);
            this.label34.TabIndex = 12;
            this.label34.Text = "目标海拔：";
            // 
            // lb_lati
            // 
            this.lb_lati.AutoSize = true;
            this.lb_lati.Location = new System.Drawing.Point(631, 56);
            this.lb_lati.Name = "lb_lati";
            this.lb_lati.Size = new System.Drawing.Size(32, 16);
            this.lb_lati.TabIndex = 11;
            this.lb_lati.Text = "0.0";
            // 
            // lb_longi
            // 
            this.lb_longi.AutoSize = true;
            this.lb_longi.Location = new System.Drawing.Point(631, 31);
            this.lb_longi.Name = "lb_longi";
            this.lb_longi.Size = new System.Drawing.Size(32, 16);
            this.lb_longi.TabIndex = 10;
            this.lb_longi.Text = "0.0";
            // 
            // label33
            // 
            this.label33.AutoSize = true;
            this.label33.Location = new System.Drawing.Point(537, 56);
            this.label33.Name = "label33";
            this.label33.Size = new System.Drawing.Size(88, 16);
            this.label33.TabIndex = 9;
            this.label33.Text = "目标纬度：";
            // 
            // label32
            // 
            this.label32.AutoSize = true;
            this.label32.Location = new System.Drawing.Point(537, 31);
            this.label32.Name = "label32";
            this.label32.Size = new System.Drawing.Size(88, 16);
            this.label32.TabIndex = 8;
            this.label32.Text = "目标经度：";
            // 
            // lb_track_state
            // 
            this.lb_track_state.AutoSize = true;
            this.lb_track_state.Location = new System.Drawing.Point(345, 56);
            this.lb_track_state.Name = "lb_track_state";
            this.lb_track_state.Size = new System.Drawing.Size(40, 16);
            this.lb_track_state.TabIndex = 7;
            this.lb_track_state.Text = "停止";
            // 
            // label31
            // 
            this.label31.AutoSize = true;
            this.label31.Location = new System.Drawing.Point(251, 56);
            this.label31.Name = "label31";
            this.label31.Size = new System.Drawing.Size(88, 16);
            this.label31.TabIndex = 6;
            this.label31.Text = "跟踪状态：";
            // 
            // lb_video
            // 
            this.lb_video.AutoSize = true;
            this.lb_video.Location = new System.Drawing.Point(345, 31);
            this.lb_video.Name = "lb_video";
            this.lb_video.Size = new System.Drawing.Size(80, 16);
            this.lb_video.TabIndex = 5;
            this.lb_video.Text = "可见+红外";
            // 
            // label30
            // 
            this.label30.AutoSize = true;
            this.label30.Location = new System.Drawing.Point(251, 31);
            this.label30.Name = "label30";
            this.label30.Size = new System.Drawing.Size(88, 16);
            this.label30.TabIndex = 4;
            this.label30.Text = "当前图像：";
            // 
            // lb_pitch_angle
            // 
            this.lb_pitch_angle.AutoSize = true;
            this.lb_pitch_angle.Location = new System.Drawing.Point(101, 59);
            this.lb_pitch_angle.Name = "lb_pitch_angle";
            this.lb_pitch_angle.Size = new System.Drawing.Size(32, 16);
            this.lb_pitch_angle.TabIndex = 3;
            this.lb_pitch_angle.Tag = "";
            this.lb_pitch_angle.Text = "0.0";
            // 
            // lb_yaw_angle
            // 
            this.lb_yaw_angle.AutoSize = true;
            this.lb_yaw_angle.Location = new System.Drawing.Point(101, 31);
            this.lb_yaw_angle.Name = "lb_yaw_angle";
            this.lb_yaw_angle.Size = new System.Drawing.Size(32, 16);
            this.lb_yaw_angle.TabIndex = 2;
            this.lb_yaw_angle.Text = "0.0";
            // 
            // label29
            // 
            this.label29.AutoSize = true;
            this.label29.Location = new System.Drawing.Point(7, 56);
            this.label29.Name = "label29";
            this.label29.Size = new System.Drawing.Size(88, 16);
            this.label29.TabIndex = 1;
            this.label29.Text = "俯仰角度：";
            // 
            // label28
            // 
            this.label28.AutoSize = true;
            this.label28.Location = new System.Drawing.Point(7, 31);
            this.label28.Name = "label28";
            this.label28.Size = new System.Drawing.Size(88, 16);
            this.label28.TabIndex = 0;
            this.label28.Text = "方位角度：";
            // 
            // panel1
            // 
            this.panel1.Controls.Add(this.textBox2);
            this.panel1.Controls.Add(this.videoSourcePlayer);
            this.panel1.Controls.Add(this.tabControl1);
            this.panel1.Controls.Add(this.groupBox8);
            this.panel1.Controls.Add(this.cb_receive_dis);
            this.panel1.Controls.Add(this.tb_receive);
            this.panel1.Controls.Add(this.bt_send);
            this.panel1.Controls.Add(this.tb_send);
            this.panel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel1.Font = new System.Drawing.Font("宋体", 12F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(134)));
            this.panel1.Location = new System.Drawing.Point(0, 0);
            this.panel1.Name = "panel1";
            this.panel1.Size = new System.Drawing.Size(1884, 981);
            this.panel1.TabIndex = 20;
            // 
            // textBox2
            // 
            this.textBox2.Location = new System.Drawing.Point(1125, 889);
            this.textBox2.Multiline = true;
            this.textBox2.Name = "textBox2";
            this.textBox2.ReadOnly = true;
            this.textBox2.Size = new System.Drawing.Size(744, 89);
            this.textBox2.TabIndex = 0;
            this.textBox2.Text = "WASD：上下左右；MN：加减速度；KL：变焦；V：视频切换；T：跟踪切换；Ctrl+移动鼠标：吊舱以不同速度转动；双击：指点跟踪；右击：取消跟踪；滚轮：变焦；滚轮点击：视频切换";
            // 
            // videoSourcePlayer
            // 
            this.videoSourcePlayer.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.videoSourcePlayer.Location = new System.Drawing.Point(12, 10);
            this.videoSourcePlayer.Name = "videoSourcePlayer";
            this.videoSourcePlayer.Size = new System.Drawing.Size(1504, 846);
            this.videoSourcePlayer.TabIndex = 25;
            this.videoSourcePlayer.TabStop = false;
            this.videoSourcePlayer.MouseClick += new System.Windows.Forms.MouseEventHandler(this.videoSourcePlayer_MouseClick);
            this.videoSourcePlayer.MouseDoubleClick += new System.Windows.Forms.MouseEventHandler(this.videoSourcePlayer_MouseDoubleClick);
            this.videoSourcePlayer.MouseDown += new System.Windows.Forms.MouseEventHandler(this.videoSourcePlayer_MouseDown);
            // 
            // tb_send
            // 
            this.tb_send.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Right)));
            this.tb_send.Location = new System.Drawing.Point(1677, 895);
            this.tb_send.Multiline = true;
            this.tb_send.Name = "tb_send";
            this.tb_send.Size = new System.Drawing.Size(116, 73);
            this.tb_send.TabIndex = 9;
            this.tb_send.Visible = false;
            // 
            // label58
            // 
            this.label58.AutoSize = true;
            this.label58.Location = new System.Drawing.Point(12, 71);
            this.label58.Name = "label58";
            this.label58.Size = new System.Drawing.Size(88, 16);
            this.label58.TabIndex = 22;
            this.label58.Text = "双光融合：";
            // 
            // cbb_fuse
            // 
            this.cbb_fuse.FormattingEnabled = true;
            this.cbb_fuse.Items.AddRange(new object[] {
            "红外伪彩",
            "可见光颜色",
            "关闭融合",
            "3",
            "4",
            "5",
            "6",
            "7"});
            this.cbb_fuse.Location = new System.Drawing.Point(125, 68);
            this.cbb_fuse.Name = "cbb_fuse";
            this.cbb_fuse.Size = new System.Drawing.Size(121, 24);
            this.cbb_fuse.TabIndex = 23;
            this.cbb_fuse.Text = "可见光颜色";
            this.cbb_fuse.SelectedIndexChanged += new System.EventHandler(this.cbb_fuse_SelectedIndexChanged);
            // 
            // pod
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 12F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(1884, 981);
            this.Controls.Add(this.panel1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.KeyPreview = true;
            this.Name = "pod";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "吊舱控制V1.51";
            this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.pod_FormClosing);
            this.Load += new System.EventHandler(this.pod_Load);
            this.SizeChanged += new System.EventHandler(this.pod_SizeChanged);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.pod_KeyDown);
            this.KeyUp += new System.Windows.Forms.KeyEventHandler(this.pod_KeyUp);
            this.groupBox1.ResumeLayout(false);
            this.groupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.num_pod_pitch_angle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_pod_yaw_angle)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_speed)).EndInit();
            this.groupBox2.ResumeLayout(false);
            this.groupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.num_track_sec_speed)).EndInit();
            this.groupBox3.ResumeLayout(false);
            this.tabControl2.ResumeLayout(false);
            this.tabPage9.ResumeLayout(false);
            this.tabPage9.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.num_zoom_speed)).EndInit();
            this.tabPage10.ResumeLayout(false);
            this.tabPage10.PerformLayout();
            this.tabControl1.ResumeLayout(false);
            this.tabPage3.ResumeLayout(false);
            this.groupBox12.ResumeLayout(false);
            this.groupBox12.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.num_54_head_len)).EndInit();
            this.groupBox11.ResumeLayout(false);
            this.tc_video.ResumeLayout(false);
            this.tabPage6.ResumeLayout(false);
            this.tabPage6.PerformLayout();
            this.tabPage8.ResumeLayout(false);
            this.tabPage8.PerformLayout();
            this.groupBox4.ResumeLayout(false);
            this.tc_control.ResumeLayout(false);
            this.tabPage4.ResumeLayout(false);
            this.tabPage4.PerformLayout();
            this.tabPage5.ResumeLayout(false);
            this.tabPage5.PerformLayout();
            this.tabPage11.ResumeLayout(false);
            this.tabPage11.PerformLayout();
            this.tabPage1.ResumeLayout(false);
            this.tabPage7.ResumeLayout(false);
            this.tabPage7.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.tb_joy_sopeed_sen)).EndInit();
            this.groupBox10.ResumeLayout(false);
            this.groupBox10.PerformLayout();
            this.groupBox9.ResumeLayout(false);
            this.groupBox9.PerformLayout();
            this.tabPage2.ResumeLayout(false);
            this.tabPage2.PerformLayout();
            this.groupBox5.ResumeLayout(false);
            this.groupBox5.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.num_plane_roll)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_plane_pitch)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_plane_yaw)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.numericUpDown1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_ahrs_height)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_ahrs_latitude)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.num_ahrx_longitude)).EndInit();
            this.groupBox7.ResumeLayout(false);
            this.groupBox7.PerformLayout();
            this.groupBox6.ResumeLayout(false);
            this.groupBox6.PerformLayout();
            this.groupBox8.ResumeLayout(false);
            this.groupBox8.PerformLayout();
            this.panel1.ResumeLayout(false);
            this.panel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.videoSourcePlayer)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.bindingSource1)).EndInit();
            this.ResumeLayout(false);
        }

    }
}
