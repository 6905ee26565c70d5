/*
 * Gates a desktop application behind an account login and a remote licence server, keeping
 * per-product state in the local machine registry. RoleConfig reads and writes values under a
 * subkey named after the static Pname, and some of those values are passed through Jiami with a
 * fixed key string. Start drives the flow: it either reuses a saved auto-login name or shows a
 * Login form, verifies the account and the remaining days through Client, and may then show a Buy
 * form, leaving the outcome in the static ReturnStatus. Client sends comma-separated commands over
 * TCP and returns the raw reply text, and Cpuid and MacIp derive the machine identifiers sent with
 * some of those commands. Pname and Pid must be assigned before any other member is used, because
 * every registry path and server command is built from them.
 */
using System;
using System.Diagnostics;
using System.IO;
using System.IO.Ports;
using System.Management;
using System.Net;
using System.Net.Sockets;
using System.Security.Cryptography;
using System.Text;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Drawing;
using System.Drawing.Printing;

namespace AppRoleV1
{
    //权限框架设置类
    public class RoleConfig
    {
        /// <summary>
        /// Static backing fields shared by every RoleConfig instance and by the static methods, so
        /// a new RoleConfig created inside Start reads the same Pname, Pid and Id.
        /// </summary>
        private static string _id = "";
        private static string _pid = "";
        private static string _version = "";
        private static string _appName = "";
        private static string _imgPath = "";
        private static string _pname = "";
        public static string Id { get { return _id; } set { _id = value; } }      
        public static string Pid { get { return _pid; } set { _pid = value; } }   
        public static string Version { get { return _version; } set { _version = value; } }
        public static string AppName { get { return _appName; } set { _appName = value; } }
        public static string ImgPath { get { return _imgPath; } set { _imgPath = value; } }
        public static string Pname { get { return _pname; } set { _pname = value; } }
         /// <summary>
         /// FreeEvent is raised only through BravetixFreeEvent, and FufeiEvent only through
         /// BravetixFuFeiEvent.
         /// </summary>
         public delegate void FreeDelegate();
        public static event FreeDelegate FreeEvent;
        public delegate void FufeiDelegate();

        public static event RoleConfig.FufeiDelegate FufeiEvent;
        //返回状态 1试用 2试用到期 3没有注册 
        private static string _returnStatus = "";
        /// <summary>
        /// Start resets this to "" and then sets it: "1" after a good login, "2" or "3" after the
        /// Buy dialog returns OK or not, and "" when login fails or the Login form is not
        /// confirmed.
        /// </summary>
        public static string ReturnStatus { get { return _returnStatus; } set { _returnStatus = value; } }
              
     
        #region 类成员

        //验证
        public bool CheckRole()
        {
            // CheckRole counts as registered only when the value named Pname decrypts, with the
            // same key that SetRole uses, back to Pname itself. Any exception from the registry
            // read or from Decrypt yields false.
            try
            {
                Jiami j = new Jiami();
                //返回值是true的时候 表示已经注册 
                object obj = Microsoft.Win32.Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname,Pname, 0);
                // GetValue returns null when the subkey is missing. When the subkey exists but the
                // value does not, the default 0 is returned and its text goes through Decrypt like
                // any stored string.
                if (obj != null && j.Decrypt(obj.ToString(), "REGKEY00")==Pname)
                {
                    return true;
                }
                return false;
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        //注册表命名
        public void SetRole()
        {
            Jiami j = new Jiami();
            // Writes the value that CheckRole round-trips. SetValue creates the subkey if needed,
            // and there is no catch, so a failed write under HKEY_LOCAL_MACHINE throws to the
            // caller.
            Microsoft.Win32.Registry.SetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname, j.Encrypt(Pname, "REGKEY00"), Microsoft.Win32.RegistryValueKind.String);
        }

        //设置序列号
        public void SetSn(string sn)
        {
            // The value-name suffixes used on Pname are: 1 encrypted login name, 2 encrypted
            // password, 3 plain serial, 7 remember-password flag, 8 first-login flag, 9 encrypted
            // auto-login name.
            Microsoft.Win32.Registry.SetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "3", sn, Microsoft.Win32.RegistryValueKind.String);
        }

        //获取序列号
        public string GetSn()
        {
            try
            {
                // If the subkey is missing, GetValue returns null and ToString throws, which the
                // catch turns into "". If only the value is missing, the "" default is returned
                // directly.
                return Microsoft.Win32.Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "3", "").ToString();
            }
            catch (Exception ex)
            {
                return "";
            }
        }

        //注册表存储用户名
        public void SetLogName(string logname)
        {
            Jiami j = new Jiami();
            try
            {
                // Errors are swallowed here, whereas SetPassWord and SetAutoLogin let write
                // failures propagate.
                Microsoft.Win32.Registry.SetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "1", j.Encrypt(logname, "REGKEY00"), Microsoft.Win32.RegistryValueKind.String);
            }
            catch (Exception ex)
            {
            }

        }

        //获取用户名
        public string GetLogName()
        {
            try
            {
                Jiami j = new Jiami();
                // The stored text, or "" when the value is absent, is decrypted. Any failure in
                // the read or in Decrypt gives "".
                return j.Decrypt(Microsoft.Win32.Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "1", "").ToString(),"REGKEY00");
            }
            catch (Exception ex)
            {
                return "";
            }
        }

        //删除用户名
        public void DeleteLogName()
        {
            // The method walks HKLM\SOFTWARE, then the vendor key, then the Pname key, opening
            // each level writable. It stops silently at the first missing level and deletes only
            // when the value exists, because DeleteValue(name) throws on an absent value.
            RegistryKey currentKey = Microsoft.Win32.Registry.LocalMachine;
            RegistryKey SoftWareKey = currentKey.OpenSubKey("SOFTWARE", true);
            if (SoftWareKey != null)
            {
                RegistryKey RoleKey = SoftWareKey.OpenSubKey("bravetix2013", true);
                if (RoleKey != null)
                {
                    RegistryKey PnameKey = RoleKey.OpenSubKey(Pname, true);
                    if (PnameKey != null)
                    {
                        if (PnameKey.GetValue(Pname + "1", null) != null)
                        {
                            PnameKey.DeleteValue(Pname + "1");
                        }
                    }
                }
            }
        }

        //注册表存储密码
        public void SetPassWord(string psd)
        {
            Jiami j = new Jiami();
            Microsoft.Win32.Registry.SetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "2", j.Encrypt(psd, "REGKEY00"), Microsoft.Win32.RegistryValueKind.String);
        }
        
        //获取密码
        public string GetPassWord()
        {
            try
            {
                Jiami j = new Jiami();
                return j.Decrypt(Microsoft.Win32.Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "2", "").ToString(), "REGKEY00");
            }
            catch (Exception ex)
            {
                return "";
            }
        }

        //删除密码
        public void DeletePsd()
        {
            // Same guarded walk as DeleteLogName, applied to the password value (suffix 2).
            RegistryKey currentKey = Microsoft.Win32.Registry.LocalMachine;
            RegistryKey SoftWareKey = currentKey.OpenSubKey("SOFTWARE", true);
            if (SoftWareKey != null)
            {
                RegistryKey RoleKey = SoftWareKey.OpenSubKey("bravetix2013", true);
                if (RoleKey != null)
                {
                    RegistryKey PnameKey = RoleKey.OpenSubKey(Pname, true);
                    if (PnameKey != null)
                    {
                        if (PnameKey.GetValue(Pname + "2", null) != null)
                        {
                            PnameKey.DeleteValue(Pname + "2");
                        }
                    }
                }
            }
        }

        //设置第一次登录
        public void SetFirstLogin()
        {
            // The flag is stored as plain "1", so GetFirstLogin returns "1" once this has run and
            // "" before.
            Microsoft.Win32.Registry.SetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "8", "1", Microsoft.Win32.RegistryValueKind.String);
        }

        //获取第一次登录
        public string GetFirstLogin()
        {
            try
            {
                return Microsoft.Win32.Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "8", "").ToString();
            }
            catch (Exception ex)
            {
                return "";
            }
        }

        //记住密码
        public void SetRePwdStatus()
        {
            // Plain "1" flag under suffix 7, which DeleteRePwdStatus removes again.
            Microsoft.Win32.Registry.SetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "7", "1", Microsoft.Win32.RegistryValueKind.String);
        }

        //获取是否记住密码状态
        public string GetRePwdStatus()
        {
            try
            {
                return Microsoft.Win32.Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "7", "").ToString();
            }
            catch (Exception ex)
            {
                return "";
            }
        }

        //删除是否记住密码状态
        public void DeleteRePwdStatus()
        {
            // Same guarded walk as DeleteLogName, for suffix 7.
            RegistryKey currentKey = Microsoft.Win32.Registry.LocalMachine;
            RegistryKey SoftWareKey = currentKey.OpenSubKey("SOFTWARE", true);
            if (SoftWareKey != null)
            {
                RegistryKey RoleKey = SoftWareKey.OpenSubKey("bravetix2013", true);
                if (RoleKey != null)
                {
                    RegistryKey PnameKey = RoleKey.OpenSubKey(Pname, true);
                    if (PnameKey != null)
                    {
                        if (PnameKey.GetValue(Pname + "7", null) != null)
                        {
                            PnameKey.DeleteValue(Pname + "7");
                        }
                    }
                }
            }
        }

        //注册表存储登录状态
        public void SetAutoLogin(string logname)
        {
            Jiami j = new Jiami();
            // Stored encrypted under suffix 9. IsAutoLogin compares its decrypted form with the
            // suffix-1 login name.
            Microsoft.Win32.Registry.SetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "9", j.Encrypt(logname,"REGKEY00"), Microsoft.Win32.RegistryValueKind.String);
        }

        //获取自动登录用户名
        public string GetAutoLogin()
        {
            try
            {
                Jiami j = new Jiami();
                return j.Decrypt(Microsoft.Win32.Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Pname, Pname + "9", "").ToString(),"REGKEY00");
            }
            catch (Exception ex)
            {
                return "";
            }
        }

        //删除登录状态
        public void DeleteAutoLogin()
        {
            // Same guarded walk as DeleteLogName, for suffix 9. Start calls it when the server
            // rejects the saved account, so the next Start shows the Login form.
            RegistryKey currentKey = Microsoft.Win32.Registry.LocalMachine;
            RegistryKey SoftWareKey = currentKey.OpenSubKey("SOFTWARE", true);
            if (SoftWareKey != null)
            {
                RegistryKey RoleKey = SoftWareKey.OpenSubKey("bravetix2013", true);
                if (RoleKey != null)
                {
                    RegistryKey PnameKey = RoleKey.OpenSubKey(Pname, true);
                    if (PnameKey != null)
                    {
                        if (PnameKey.GetValue(Pname + "9", null) != null)
                        {
                            PnameKey.DeleteValue(Pname + "9");
                        }
                    }
                }
            }
        }

        //购买链接
        public void Buy(string logname, string psd)
        {
            Jiami j = new Jiami();
            // The login name, the password and a return path carrying Pid are each encrypted with
            // a key string different from the registry one. Process.Start hands the resulting URL
            // to the shell's default handler.
            string url = "http://www.vendor.example/does.aspx?mode=" + j.Encrypt(logname, "PAYKEY00") + "&key=" + j.Encrypt(psd, "PAYKEY00") + "&returnurl=" + j.Encrypt("Pay/Buy_Now.aspx?pid=" + Pid, "PAYKEY00");
            Process.Start(url);
        }

        //是否允许自动登录
        public bool IsAutoLogin()
        {
            //1.判断有没有存储登陆的状态记录
            if (GetAutoLogin() != "" && GetLogName() == GetAutoLogin())
            {
                // Both reads swallow errors as "", so auto-login requires a non-empty suffix-9
                // name equal to the suffix-1 name. For example, "a" and "a" gives true, while "a"
                // and "" gives false.
                return true;
            }
            else
            {
                return false;
            }
        }

        //验证用户密码
        public string CheckUser(string logname, string psd)
        {
            Client c = new Client();
            // The command is sent as "checkuser,name,password," with a trailing comma. Start
            // accepts only the exact reply "true" and shows any other reply, including Client's
            // connection-failure text.
            return c.Send("checkuser," + logname + "," + psd + ",");
        }

        //记录
        public void AddLog(string logname)
        {
            Client c = new Client();
            // The reply is ignored. The record carries the name, Pid, Version and the MAC string
            // from MacIp.GetMac, which may be "" or "error".
            c.Send("addlogmac," + logname + "," + Pid + "," + Version + "," + MacIp.GetMac() + ",");
        }

        //序列号验证
        public string CheckSn(string sn)
        {
            try
            {
                Jiami j = new Jiami();
                // The decrypted serial is stored in the static Id as a side effect. AddCpuid later
                // sends that Id, so CheckSn has to run first. Any exception, from Decrypt, WMI or
                // Client, returns "0".
                string str = j.Decrypt(sn, "SNKEY000");
                Id = str;
                Cpuid cd = new Cpuid();
                string cpuid = cd.getRNum();
                Client c = new Client();
                return c.Send("checksn2," + cpuid + "," + Id + "," + Pid + ",");
            }
            catch (Exception ex)
            {
                return "0";
            }

        }

        //写cpuid
        public void AddCpuid()
        {
            Cpuid cd = new Cpuid();
            // Sends the same machine number as CheckSn together with whatever Id currently holds.
            string cpuid = cd.getRNum();
            Client c = new Client();
            c.Send("addcpuid," + cpuid + "," + Id + ",");
        }

        //验证是否能使用
        public string Start()
        {
            ReturnStatus = "";
            //验证是否是自动登录状态
            if (IsAutoLogin())
            {
                //如果是自动登录验证账号是否存在
                RoleConfig rc = new RoleConfig();
                // The server checks the saved login name and password, not the auto-login value. A
                // mismatch between the two was already ruled out by IsAutoLogin.
                string Flag = rc.CheckUser(GetLogName(), GetPassWord());
                if (Flag == "true")
                {
                    //存储登陆记录
                    rc.AddLog(GetAutoLogin());
                    // Status "1" is set before the remaining-days check. Only a result of exactly
                    // 0 opens Buy: a reply of "5" keeps "1", and the -1 that GetFreeTime returns
                    // for a non-numeric reply also keeps "1".
                    ReturnStatus = "1";
                    //判断时间是否过期
                    if (GetFreeTime(GetAutoLogin()) == 0)
                    {
                        Buy b = new Buy();
                        b.ShowDialog();
                        if (b.DialogResult == DialogResult.OK)
                        {
                            ReturnStatus = "2";
                        }
                        else
                        {
                            ReturnStatus = "3";
                        }

                    }
                }
                else
                {
                    // Any reply other than "true" clears auto-login and leaves ReturnStatus "". A
                    // "false" reply is swapped for a readable message before display, and other
                    // replies are shown as received.
                    rc.DeleteAutoLogin();
                    //如果账号已经不存在则从新登录
                    if (Flag == "false")
                    {
                        Flag = "用户名密码错误";
                    }
                    MessageBox.Show(Flag);
                }
            }
            else
            {
                //如果不是自动登录则弹出登录窗口                
                Login l = new Login();
                // Login is a modal form. After OK, its static lname holds the name used for the
                // remaining-days query, and a cancelled form leaves the status "".
                l.ShowDialog();
                if (l.DialogResult == DialogResult.OK)
                {
                    ReturnStatus = "1";
                    if (GetFreeTime(Login.lname) == 0)
                    {
                        Buy b = new Buy();
                        b.ShowDialog();
                        if (b.DialogResult == DialogResult.OK)
                        {
                            ReturnStatus = "2";
                        }
                        else
                        {
                            ReturnStatus = "3";
                        }

                    }
                }                
            }
            return ReturnStatus;
        }

        /// <summary>
        /// Clips the control to a closed curve through eight points, each set in by corner pixels
        /// from a corner of the control. For a 100x50 control with corner 10, the points are
        /// (0,10),(10,0),(90,0),(100,10),(100,40),(90,50),(10,50),(0,40). Tension 0 gives straight
        /// edges (an octagon), and larger values round the curve.
        /// </summary>
        public void Type(Control sender, int corner, double tension)
        {

            System.Drawing.Drawing2D.GraphicsPath oPath = new System.Drawing.Drawing2D.GraphicsPath();
            // 使用指定点设置添加的闭合曲线


            oPath.AddClosedCurve(new System.Drawing.Point[8] {
                        new System.Drawing.Point(0,corner),
                        new System.Drawing.Point(corner,0),
                        new System.Drawing.Point(sender.Width-corner,0),
                        new System.Drawing.Point(sender.Width,corner),
                        new System.Drawing.Point(sender.Width,sender.Height-corner),
                        new System.Drawing.Point(sender.Width-corner,sender.Height),
                        new System.Drawing.Point(corner,sender.Height),
                        new System.Drawing.Point(0,sender.Height-corner)
                }, (float)tension);
            // Replaces any earlier Region. The shape is computed from the size at call time, so a
            // later resize keeps the old outline.
            sender.Region = new System.Drawing.Region(oPath);
        }
        #endregion
        #region 类方法

        /// <summary>
        /// Static, so the event can be raised without an instance. It invokes the current
        /// subscribers directly.
        /// </summary>
        public static void BravetixFreeEvent()
        {
            FreeEvent();
        }

        /// <summary> 
        /// 获取文件的Md5值 
        /// </summary> 
        /// <param name="filename">文件名(含物理路劲)</param> 
        public static string GetMd5Hash(string filename)
        {

            // The whole file is read into one array sized by its length and hashed with MD5. Each
            // of the 16 hash bytes is then written as two lowercase hex digits (0x0A becomes
            // "0a"), giving 32 characters.
            FileStream file = new FileStream(filename, System.IO.FileMode.Open, System.IO.FileAccess.Read);
            byte[] retVal = new byte[file.Length];
            file.Read(retVal, 0, retVal.Length);
            file.Flush();
            file.Close();
            MD5 md5 = new MD5CryptoServiceProvider();
            byte[] md5code = md5.ComputeHash(retVal);
            StringBuilder sb = new StringBuilder();
            if (md5code.Length > 0)
            {
                for (int i = 0; i < md5code.Length; i++)
                {
                    sb.Append(md5code[i].ToString("x2"));
                }
            }
            return sb.ToString();
        }

        //获取最多登录人数
        public static int GetLimit()
        {
            Client c = new Client();
            try
            {
                // The reply must parse as an integer. Non-numeric text, such as Client's
                // connection-failure message, throws in Convert.ToInt32 and yields -1.
                string str = c.Send("getlimit," + Pid + ",");
                int LimitLogs = Convert.ToInt32(str);
                return LimitLogs;
            }
            catch (Exception ex)
            {
                return -1;
            }
        }

        //获取剩余天数
        public static int GetFreeTime(string logname)
        {
            Client c = new Client();
            try
            {
                // Same parsing as GetLimit. Start opens the Buy form only when this returns
                // exactly 0.
                string str = c.Send("getfreetime," + logname + "," + Pid + ",");
                int freetime = Convert.ToInt32(str);
                return freetime;
            }
            catch (Exception ex)
            {
                return -1;
            }
        }

        /// <summary>
        /// Counterpart of BravetixFreeEvent for FufeiEvent.
        /// </summary>
        public static void BravetixFuFeiEvent()
        {
            FufeiEvent();
        }
        #endregion
        #region 构造函数
        public RoleConfig()
        {

        }
        #endregion
    }

    //定义cpuid类
    public class Cpuid
    {
        /// <summary>
        /// intCode is indexed by character code, so only codes 0 to 126 fit. intNumber and Charcode
        /// use indices 1 to 24, one per character of getMNum, and index 0 is left unused.
        /// </summary>
        public int[] intCode = new int[127];
        public int[] intNumber = new int[25];
        public char[] Charcode = new char[25];
        /// <summary> 
        /// 获取硬盘id 
        /// </summary> 
        /// <returns></returns> 
        public string GetDiskVolumeSerialNumber()
        {

            ManagementClass mc = new ManagementClass("Win32_NetworkAdapterConfiguration");

            // Reads the volume serial of drive C: through WMI. Get throws if that drive or
            // property cannot be read.
            ManagementObject disk = new ManagementObject("win32_logicaldisk.deviceid=\"c:\"");

            disk.Get();

            string a = disk.GetPropertyValue("VolumeSerialNumber").ToString();

            return (a);

        }
        /// <summary> 
        /// 获取CPUID 
        /// </summary> 
        /// <returns></returns> 
        public string getCpu()
        {
            string cpu = null;

            // Returns the ProcessorId of the first processor WMI enumerates, or null when there is
            // none.
            ManagementClass mc = new ManagementClass("win32_Processor");

            ManagementObjectCollection cpus = mc.GetInstances();

            foreach (ManagementObject c in cpus)
            {
                cpu = c.Properties["Processorid"].Value.ToString();
                break;
            }
            return cpu;
        }
        /// <summary> 
        /// 对IC唯一号进行截位操作，一般取24位 
        /// </summary> 
        /// <returns></returns> 
        public string getMNum()
        {
            string strMNum = getCpu() + GetDiskVolumeSerialNumber();
            // The combined processor id and volume serial must be at least 24 characters long, or
            // Substring throws ArgumentOutOfRangeException.
            string strResult = strMNum.Substring(0, 24);
            return strResult;
        }
        /// <summary> 
        /// 设置一个128个键值方便以后计算用，搜集以下可显示的ascii码供本程序使用 
        /// </summary> 
        public void setIntCode()
        {
            // Starts at 1, so intCode[0] stays 0. Each entry is its index mod 9: intCode[107] is 8
            // and intCode[90] is 0.
            for (int i = 1; i < intCode.Length; i++)
            {
                intCode[i] = i % 9;
            }
        }
        /// <summary>
        /// 用于计算一个唯一值
        /// </summary>
        /// <returns></returns>
        public string getRNum()
        {
            setIntCode();
            string MNum = getMNum();

            /// <summary> 
            /// 把每个字符串的单个字符加密后都放到数值Charcode[i]中,Charcode的值会根据机器码的值变化而变化 
            /// </summary> 
            for (int i = 1; i < Charcode.Length; i++)
                Charcode[i] = Convert.ToChar(MNum.Substring(i - 1, 1));
            /// <summary> 
            /// 把单个字符加密后的数值再加上该子的循环值，比如Charcode[1]是'k',则 
            /// Charcode[1]='k'+intCode[107]=x;并赋这个值给 
            /// </summary> 
            for (int i = 1; i < intNumber.Length; i++)
            {
                // Each character code has that code mod 9 added to it. For example, 'k' (107)
                // becomes 115 and 'Z' (90) stays 90. A character with code 127 or more indexes
                // past intCode and throws.
                intNumber[i] = intCode[Convert.ToInt32(Charcode[i])] + Convert.ToInt32(Charcode[i]);
            }
            /// <summary> 
            /// 把数值转换为另外一个字符串，编码的目的就在于把单个字符的转换是另外的字符编码， 
            /// 相同的字符可能ascii值就不同了，保证了其不可破解性
            /// </summary>
            string strValue = "";
            for (int i = 1; i < intNumber.Length; i++)
            {
                // Sums landing on a digit or an ASCII letter are kept. Sums above 122 drop by 10
                // and all others drop by 9. For example, 'k' gives 115, which is 's'; '9'
                // (57+3=60) gives 51, which is '3'; 'z' (122+5=127) gives 117, which is 'u'. The
                // result is always 24 characters.
                if (intNumber[i] >= 48 && intNumber[i] <= 57)
                    strValue += Convert.ToChar(intNumber[i]);
                else if (intNumber[i] >= 65 && intNumber[i] <= 90)
                    strValue += Convert.ToChar(intNumber[i]);
                else if (intNumber[i] >= 97 && intNumber[i] <= 122)
                    strValue += Convert.ToChar(intNumber[i]);
                else if (intNumber[i] > 122)
                    strValue += Convert.ToChar(intNumber[i] - 10);
                else
                    strValue += Convert.ToChar(intNumber[i] - 9);
            }
            return strValue;
        }
    }

    //定义客户端类
    public class Client
    {
        //连接方法
        public string Send(string str)
        {
            try
            {
                // Each call opens a new TCP connection to port 5190 on the address from GetIp, and
                // sends the whole command as UTF-8.
                Socket ClientSocket = new Socket(AddressFamily.InterNetwork, SocketType.Stream, ProtocolType.Tcp);

                IPEndPoint ip = new IPEndPoint(IPAddress.Parse(GetIp()), 5190);
                try
                {
                    //连接
                    ClientSocket.Connect(ip);
                }
                catch (SocketException)
                {
                    // Every failure path returns this same fixed text, so callers only see it as a
                    // reply that is neither "true" nor a number.
                    return "连接失败，请检查网络状态";
                }
                try
                {
                    ClientSocket.Send(Encoding.UTF8.GetBytes(str));
                    byte[] buffer = new byte[1024];//承载消息
                    // A single Receive into 1024 bytes is taken as the whole reply. Anything the
                    // server sends beyond that first chunk is not read.
                    int length = ClientSocket.Receive(buffer);
                    string message = Encoding.UTF8.GetString(buffer, 0, length);
                    ClientSocket.Shutdown(SocketShutdown.Both);
                    ClientSocket.Close();
                    return message;
                }
                catch (Exception ex)
                {
                    ClientSocket.Shutdown(SocketShutdown.Both);
                    ClientSocket.Close();
                    return "连接失败，请检查网络状态";
                }

            }
            catch (Exception ex)
            {
                return "连接失败，请检查网络状态";
            }
        }
        //获取ip地址
        public string GetIp()
        {
            StringBuilder ssb = new StringBuilder();
            // Resolves the server name through DNS and uses the first listed address.
            IPHostEntry ipHostEntry = Dns.GetHostEntry("approle.vendor.example");
            ssb.Append(ipHostEntry.AddressList[0].ToString());
            return ssb.ToString();
        }
    }
    //MAC地址和IP地址
    public class MacIp
    {
        /// <summary>
        /// 获得MAC地址
        /// </summary>
        /// <returns></returns>
        public static string GetMac()
        {
            string MacAddress = "";
            try
            {
                ManagementClass mc = new ManagementClass("Win32_NetworkAdapterConfiguration");
                string StrHostName = Dns.GetHostName();
                ManagementObjectCollection moc = mc.GetInstances();
                foreach (ManagementObject mo in moc)
                {
                    // The loop does not stop early, so when several adapters are IP-enabled, the
                    // last one wins. Colons become dashes: "00:11:22:33:44:55" becomes
                    // "00-11-22-33-44-55". With no such adapter the result is "", and any
                    // exception gives "error".
                    if (mo["IPEnabled"].ToString() == "True")
                    {
                        MacAddress = mo["MacAddress"].ToString().Replace(":", "-");
                    }
                }
            }
            catch
            {
                MacAddress = "error";
            }
            return MacAddress;
        }

        /// <summary>
        /// 获得Ip地址
        /// </summary>
        /// <returns></returns>
        public static string GetIp()
        {
            string strIP = "";
            IPAddress[] Address;
            try
            {
                string StrHostName = Dns.GetHostName();
                Address = Dns.GetHostEntry(StrHostName).AddressList;
                for (int i = 0; i < Address.Length; i++)
                {
                    // The last IPv4 address of the local host wins. The result is "" when there is
                    // none and "error" if resolution throws.
                    if (Address[i].AddressFamily == AddressFamily.InterNetwork)
                    {
                        strIP = Address[i].ToString();
                    }
                }
            }
            catch
            {
                strIP = "error";
            }

            return strIP;
        }
    }
}
