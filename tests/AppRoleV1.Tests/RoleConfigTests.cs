using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Microsoft.Win32;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace AppRoleV1.Tests
{
    public class RoleConfigTests : IDisposable
    {
        private const string Product = "approletests";
        /// <summary>
        /// Lazy keeps the listener to one start, so port 5190 is never bound a second time in the
        /// same process.
        /// </summary>
        private static readonly Lazy<bool> Server = new Lazy<bool>(() => LicenceServer.Program.Start() != null);
        private readonly RoleConfig rc = new RoleConfig();

        public RoleConfigTests()
        {
            RoleConfig.Pname = Product;
            RoleConfig.Pid = "99";
        }

        public void Dispose()
        {
            // Passing false means no exception when a test never wrote the key.
            Registry.LocalMachine.DeleteSubKeyTree(@"SOFTWARE\bravetix2013\" + Product, false);
        }

        // Runs the action and closes every form but keep that opens meanwhile; gives the texts of those it closed.
        private static List<string> CloseDialogs(Action action, Form keep = null)
        {
            var seen = new List<string>();
            // A Windows Forms timer ticks on the UI message loop, so it still fires while action
            // is blocked inside a modal dialog's loop, and every 200 ms it closes what is visible.
            using (var timer = new Timer { Interval = 200 })
            {
                timer.Tick += (s, e) =>
                {
                    foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f != keep && f.Visible).ToList())
                    {
                        // A form's private msgbox_text field is read when its type has one;
                        // otherwise the window title is recorded.
                        seen.Add(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic | BindingFlags.Instance)?.GetValue(f) as string ?? f.Text);
                        f.Close();
                    }
                };
                timer.Start();
                // Leaving the using block after action returns disposes the timer, so no later
                // tick closes forms opened by other code.
                action();
            }
            return seen;
        }

        [Fact]
        public void JiamiRoundTripsAsHexAndRefusesOtherText()
        {
            var j = new Jiami();
            string secret = j.Encrypt("用户 name,1", "REGKEY00");
            Assert.Matches("^[0-9A-F]+$", secret);
            Assert.Equal("用户 name,1", j.Decrypt(secret, "REGKEY00"));
            // Text that is not hex fails to decrypt, and so does a valid cipher shifted by one hex
            // digit.
            Assert.ThrowsAny<Exception>(() => j.Decrypt("not made by Encrypt", "REGKEY00"));
            Assert.ThrowsAny<Exception>(() => j.Decrypt(secret.Substring(1), "REGKEY00"));
        }

        [Fact]
        public void RegistryValuesAreSetReadAndDeleted()
        {
            Assert.False(rc.CheckRole());
            Assert.Equal("", rc.GetLogName());

            rc.SetLogName("alice");
            rc.SetPassWord("pw");
            rc.SetFirstLogin();
            rc.SetRePwdStatus();
            rc.SetSn("SN-1");
            Assert.False(rc.IsAutoLogin());
            rc.SetAutoLogin("alice");
            Assert.Equal(new[] { "alice", "pw", "alice", "1", "1", "SN-1" },
                new[] { rc.GetLogName(), rc.GetPassWord(), rc.GetAutoLogin(), rc.GetFirstLogin(), rc.GetRePwdStatus(), rc.GetSn() });
            Assert.True(rc.IsAutoLogin());
            // The auto-login value stored under Product + "1" must not be the plain user name.
            Assert.NotEqual("alice", Registry.GetValue(@"HKEY_LOCAL_MACHINE\SOFTWARE\bravetix2013\" + Product, Product + "1", ""));

            rc.DeleteAutoLogin();
            Assert.False(rc.IsAutoLogin());
            rc.DeleteLogName();
            rc.DeletePsd();
            rc.DeleteRePwdStatus();
            Assert.Equal(new[] { "", "", "" }, new[] { rc.GetLogName(), rc.GetPassWord(), rc.GetRePwdStatus() });
            Assert.False(rc.CheckRole());
        }

        [Fact]
        public void LicenceServerRefusesEveryRequest()
        {
            Assert.True(Server.Value);
            Assert.Equal("false", rc.CheckUser("alice", "pw"));
            Assert.Equal(-1, RoleConfig.GetFreeTime("alice"));
            Assert.Equal(-1, RoleConfig.GetLimit());
            Assert.Equal("false", rc.CheckSn(new Jiami().Encrypt("7", "SNKEY000")));
            // Text that was not encrypted with the serial key gives "0" instead of "false".
            Assert.Equal("0", rc.CheckSn("not a serial number"));
        }

        [Fact]
        public void StartWithARefusedAutoLoginDeletesItAndReturnsEmpty()
        {
            Assert.True(Server.Value);
            rc.SetLogName("alice");
            rc.SetPassWord("pw");
            rc.SetAutoLogin("alice");
            string result = null;
            // The only dialog shown is the wrong-credentials message; Start then returns an empty
            // string and removes the stored auto-login.
            Assert.Equal(new[] { "用户名密码错误" }, CloseDialogs(() => result = rc.Start()));
            Assert.Equal("", result);
            Assert.Equal("", rc.GetAutoLogin());
        }

        [Fact]
        public void LoginWithARefusedPasswordStaysOpen()
        {
            Assert.True(Server.Value);
            Login.lname = "";
            using (var login = new Login())
            {
                login.Show();
                login.txtName.Text = "alice";
                login.txtPassword.Text = "wrong";
                // Passing login as keep stops the timer from closing the login form itself, so its
                // state can be checked afterwards.
                Assert.Equal(new[] { "用户名密码错误" }, CloseDialogs(() => login.btnLogin.PerformClick(), login));
                Assert.True(login.Visible);
                Assert.NotEqual(DialogResult.OK, login.DialogResult);
                Assert.Equal("", Login.lname);
                Assert.Equal("", rc.GetLogName());
            }
        }

        [Fact]
        public void Md5HashOfAFile()
        {
            string file = Path.GetTempFileName();
            File.WriteAllText(file, "abc");
            // MD5 of the three bytes "abc" is the well-known test vector, expected as lowercase
            // hex.
            Assert.Equal("900150983cd24fb0d6963f7d28e17f72", RoleConfig.GetMd5Hash(file));
            File.Delete(file);
        }

        [Fact]
        public void MachineNumberHas24Characters()
        {
            // Only the length is checked, because the value depends on the machine's processor,
            // disk and adapters.
            Assert.Equal(24, new Cpuid().getRNum().Length);
        }

        [Fact]
        public void TypeCutsTheCorners()
        {
            using (var control = new Control { Width = 100, Height = 50 })
            {
                rc.Type(control, 10, 0.1);
                // On a 100 by 50 control with corner radius 10, the pixel at (1,1) falls outside
                // the rounded corner, while the centre and the top edge's midpoint stay inside the
                // region.
                Assert.False(control.Region.IsVisible(1, 1));
                Assert.True(control.Region.IsVisible(50, 25));
                Assert.True(control.Region.IsVisible(50, 2));
            }
        }
    }
}
