/*
 * Fills the static RoleConfig settings, AppName among them, which Login and Buy show as their
 * window title, then prints what CheckRole and Start return.
 */
using System;
using AppRoleV1;

namespace AppRoleV1.Example
{
    //权限框架的用法示例
    public static class Program
    {
        [STAThread]
        public static void Main()
        {
            RoleConfig.Pid = "1";
            RoleConfig.Pname = "approleexample";
            RoleConfig.Version = "1.0.0";
            RoleConfig.AppName = "权限框架示例";
            RoleConfig rc = new RoleConfig();
            Console.WriteLine("CheckRole: " + rc.CheckRole());
            //弹出登录窗口
            Console.WriteLine("Start: \"" + rc.Start() + "\"");
        }
    }
}
