/*
 * Edits the two settings that the other dialogs read at run time, starting from the saved values.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using Valvitor.FiskalizacijaDEV.Explorer.Properties;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    /// <summary>
    /// The CIS address and the certificate subject. OK saves them and returns DialogResult.OK;
    /// Cancel leaves them as they were.
    /// </summary>
    public class frmSettings : XtraForm
    {
        private TextEdit txtCisUrl;
        private TextEdit txtCertificateSubject;
        private SimpleButton btnOK;
        private SimpleButton btnCancel;

        public frmSettings()
        {
            InitializeComponent();
            txtCisUrl.Text = Settings.Default.CisUrl;
            txtCertificateSubject.Text = Settings.Default.CertificateSubject;
        }

        /// <summary>
        /// btnOK has no DialogResult of its own, so the handler sets it after Save; that closes the
        /// dialog as OK. Odustani closes through its DialogResult.Cancel without touching the
        /// settings.
        /// </summary>
        private void btnOK_Click(object sender, EventArgs e)
        {
            Settings.Default.CisUrl = txtCisUrl.Text;
            Settings.Default.CertificateSubject = txtCertificateSubject.Text;
            Settings.Default.Save();
            this.DialogResult = DialogResult.OK;
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.txtCisUrl = new DevExpress.XtraEditors.TextEdit() { Location = new System.Drawing.Point(130, 12), Size = new System.Drawing.Size(320, 20) };
            this.txtCertificateSubject = new DevExpress.XtraEditors.TextEdit() { Location = new System.Drawing.Point(130, 40), Size = new System.Drawing.Size(320, 20) };
            this.btnOK = new DevExpress.XtraEditors.SimpleButton() { Text = "OK", Location = new System.Drawing.Point(240, 72), Size = new System.Drawing.Size(100, 25) };
            this.btnOK.Click += new System.EventHandler(this.btnOK_Click);
            this.btnCancel = new DevExpress.XtraEditors.SimpleButton() { Text = "Odustani", DialogResult = System.Windows.Forms.DialogResult.Cancel, Location = new System.Drawing.Point(350, 72), Size = new System.Drawing.Size(100, 25) };
            this.Controls.Add(new DevExpress.XtraEditors.LabelControl() { Text = "CIS URL", Location = new System.Drawing.Point(12, 15) });
            this.Controls.Add(new DevExpress.XtraEditors.LabelControl() { Text = "Certifikat (CN)", Location = new System.Drawing.Point(12, 43) });
            this.Controls.Add(this.txtCisUrl);
            this.Controls.Add(this.txtCertificateSubject);
            this.Controls.Add(this.btnOK);
            this.Controls.Add(this.btnCancel);
            this.AcceptButton = this.btnOK;
            this.CancelButton = this.btnCancel;
            this.ClientSize = new System.Drawing.Size(464, 110);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmSettings";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Postavke";
            this.ResumeLayout(false);
        }
    }
}
