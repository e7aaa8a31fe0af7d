/*
 * Shows the product name and version in a fixed dialog whose only button closes it, as Enter and
 * Escape also do.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    /// <summary>
    /// The program's name and version.
    /// </summary>
    public class frmAbout : XtraForm
    {
        private LabelControl lblName;
        private LabelControl lblVersion;
        private SimpleButton btnClose;

        public frmAbout()
        {
            InitializeComponent();
            lblName.Text = Application.ProductName;
            // The number comes from the assembly's own version.
            lblVersion.Text = "Verzija " + typeof(frmAbout).Assembly.GetName().Version;
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.lblName = new DevExpress.XtraEditors.LabelControl() { Location = new System.Drawing.Point(12, 15) };
            this.lblVersion = new DevExpress.XtraEditors.LabelControl() { Location = new System.Drawing.Point(12, 40) };
            this.btnClose = new DevExpress.XtraEditors.SimpleButton() { Text = "Zatvori", DialogResult = System.Windows.Forms.DialogResult.Cancel, Location = new System.Drawing.Point(262, 72), Size = new System.Drawing.Size(100, 25) };
            this.Controls.Add(this.lblName);
            this.Controls.Add(this.lblVersion);
            this.Controls.Add(this.btnClose);
            this.AcceptButton = this.btnClose;
            this.CancelButton = this.btnClose;
            this.ClientSize = new System.Drawing.Size(374, 110);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmAbout";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "O programu";
            this.ResumeLayout(false);
        }
    }
}
