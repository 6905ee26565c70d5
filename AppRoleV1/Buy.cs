/*
 * Dialog whose buy button hands the name in Login.lname and the password read back through
 * RoleConfig.GetPassWord to RoleConfig.Buy and then closes with OK; the close button or Escape
 * closes it with Cancel.
 */
using System;
using System.Drawing;
using System.Windows.Forms;

namespace AppRoleV1
{
    //试用到期后的购买窗口
    public class Buy : Form
    {
        private Button btnBuy = new Button();
        private Button btnClose = new Button();

        public Buy()
        {
            Text = RoleConfig.AppName;
            ClientSize = new Size(260, 110);
            FormBorderStyle = FormBorderStyle.FixedDialog;
            StartPosition = FormStartPosition.CenterScreen;
            MaximizeBox = false;
            MinimizeBox = false;
            Controls.Add(new Label { Text = "试用期已结束，请购买后继续使用。", Location = new Point(15, 20), AutoSize = true });
            btnBuy.Text = "购买";
            btnBuy.SetBounds(70, 65, 75, 25);
            btnBuy.Click += btnBuy_Click;
            btnClose.Text = "关闭";
            btnClose.SetBounds(165, 65, 75, 25);
            btnClose.DialogResult = DialogResult.Cancel;
            Controls.AddRange(new Control[] { btnBuy, btnClose });
            CancelButton = btnClose;
        }

        private void btnBuy_Click(object sender, EventArgs e)
        {
            RoleConfig rc = new RoleConfig();
            rc.Buy(Login.lname, rc.GetPassWord());
            // Setting DialogResult closes the modal dialog, and the caller gets OK whatever rc.Buy
            // did, as its result is not looked at.
            DialogResult = DialogResult.OK;
        }
    }
}
