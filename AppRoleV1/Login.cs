/*
 * Login dialog: the login button, or Enter, sends the typed name and password to
 * RoleConfig.CheckUser, and only the reply "true" stores the user and closes the form with OK. Any
 * other reply is shown in a message box, and the form stays open for another try.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace AppRoleV1
{
    //登录窗口
    public class Login : Form
    {
        //登录成功的用户名
        public static string lname = "";

        internal TextBox txtName = new TextBox();
        internal TextBox txtPassword = new TextBox();
        internal CheckBox chkAutoLogin = new CheckBox();
        internal Button btnLogin = new Button();
        internal Button btnClose = new Button();

        public Login()
        {
            Text = RoleConfig.AppName;
            ClientSize = new Size(260, 150);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            MaximizeBox = false;
            MinimizeBox = false;
            Controls.Add(new Label { Text = "用户名", Location = new Point(15, 18), AutoSize = true });
            Controls.Add(new Label { Text = "密码", Location = new Point(15, 50), AutoSize = true });
            txtName.SetBounds(70, 15, 170, 20);
            txtPassword.SetBounds(70, 47, 170, 20);
            txtPassword.PasswordChar = '*';
            chkAutoLogin.Text = "自动登录";
            chkAutoLogin.SetBounds(70, 78, 170, 20);
            btnLogin.Text = "登录";
            btnLogin.SetBounds(70, 110, 75, 25);
            btnLogin.Click += btnLogin_Click;
            btnClose.Text = "关闭";
            btnClose.SetBounds(165, 110, 75, 25);
            btnClose.DialogResult = DialogResult.Cancel;
            Controls.AddRange(new Control[] { txtName, txtPassword, chkAutoLogin, btnLogin, btnClose });
            // AcceptButton makes Enter run btnLogin_Click, and CancelButton together with
            // btnClose's Cancel result lets Escape close the form.
            AcceptButton = btnLogin;
            CancelButton = btnClose;
        }

        private void btnLogin_Click(object sender, EventArgs e)
        {
            RoleConfig rc = new RoleConfig();
            string flag = rc.CheckUser(txtName.Text, txtPassword.Text);
            if (flag == "true")
            {
                // The static lname is what Buy's button later hands to RoleConfig.Buy as the user
                // name.
                lname = txtName.Text;
                rc.SetLogName(txtName.Text);
                rc.SetPassWord(txtPassword.Text);
                if (chkAutoLogin.Checked)
                {
                    rc.SetAutoLogin(txtName.Text);
                }
                rc.AddLog(txtName.Text);
                DialogResult = DialogResult.OK;
            }
            else
            {
                // Only "false" is replaced by a message; any other text from CheckUser is shown
                // unchanged as the error.
                if (flag == "false")
                {
                    flag = "用户名密码错误";
                }
                MessageBox.Show(flag);
            }
        }
    }
}
