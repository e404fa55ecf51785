/*
 * Holds the user-scoped values pod keeps between starts: a video address, a multicast group and
 * two ports, two index numbers and a cpuid string. ApplicationSettingsBase loads each value on
 * first read and falls back to its DefaultSettingValue when the user's file has none. A changed
 * value is written only when Save is called on the instance.
 */
namespace pod.Properties
{
    /// <summary>The user settings pod keeps between starts.</summary>
    internal sealed class Settings : global::System.Configuration.ApplicationSettingsBase
    {
        /// <summary>
        /// Synchronized wraps the instance so that its property reads and writes take a lock, which
        /// lets threads share the one Default instance.
        /// </summary>
        private static Settings defaultInstance = (Settings)Synchronized(new Settings());

        public static Settings Default { get { return defaultInstance; } }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("udp://127.0.0.1:5000")]
        public string tb_ip_video_text { get { return (string)this["tb_ip_video_text"]; } set { this["tb_ip_video_text"] = value; } }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("239.0.0.10")]
        public string tb_udp_mul_ip { get { return (string)this["tb_udp_mul_ip"]; } set { this["tb_udp_mul_ip"] = value; } }

        /// <summary>
        /// Ports are kept as text, so the reader has to parse them; a value that is not a number is
        /// handed back as it stands.
        /// </summary>
        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("9002")]
        public string tb_udp_mul_tel_port { get { return (string)this["tb_udp_mul_tel_port"]; } set { this["tb_udp_mul_tel_port"] = value; } }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("9001")]
        public string tb_udp_mul_con_port { get { return (string)this["tb_udp_mul_con_port"]; } set { this["tb_udp_mul_con_port"] = value; } }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("0")]
        public int tc_control_index { get { return (int)this["tc_control_index"]; } set { this["tc_control_index"] = value; } }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("1")]
        public int tc_video_index { get { return (int)this["tc_video_index"]; } set { this["tc_video_index"] = value; } }

        [global::System.Configuration.UserScopedSetting]
        [global::System.Configuration.DefaultSettingValue("")]
        public string cpuid { get { return (string)this["cpuid"]; } set { this["cpuid"] = value; } }
    }
}
