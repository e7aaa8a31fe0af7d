/*
 * Sends the text typed in Poruka to the echo service and writes the answer, or the error message,
 * to the read-only Odgovor box.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using Valvitor.FiskalizacijaDEV.Explorer.Properties;
using Valvitor.FiskalizacijaDEV.PopratneFunkcije;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    /// <summary>
    /// Sends a text to the CIS echo service at the address in the settings and shows its answer.
    /// </summary>
    public class frmEcho : XtraForm
    {
        private TextEdit txtPoruka;
        private TextEdit txtOdgovor;
        private SimpleButton btnSend;
        private SimpleButton btnClose;

        public frmEcho()
        {
            InitializeComponent();
        }

        private void btnSend_Click(object sender, EventArgs e)
        {
            // A new client for each click reads CisUrl from the settings at that moment, so an
            // address saved in frmSettings is used at once.
            var cis = new CentralniInformacijskiSustav() { CisUrl = Settings.Default.CisUrl };
            try
            {
                // PosaljiEcho returns null when the answer holds no EchoResponse element.
                txtOdgovor.Text = cis.PosaljiEcho(txtPoruka.Text);
            }
            catch (Exception ex)
            {
                // An address that can't be reached or a failed request shows its error instead.
                txtOdgovor.Text = ex.Message;
            }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.txtPoruka = new DevExpress.XtraEditors.TextEdit() { Text = "Echo", Location = new System.Drawing.Point(90, 12), Size = new System.Drawing.Size(320, 20) };
            this.txtOdgovor = new DevExpress.XtraEditors.TextEdit() { Location = new System.Drawing.Point(90, 40), Size = new System.Drawing.Size(320, 20) };
            this.txtOdgovor.Properties.ReadOnly = true;
            this.btnSend = new DevExpress.XtraEditors.SimpleButton() { Text = "Pošalji", Location = new System.Drawing.Point(150, 72), Size = new System.Drawing.Size(120, 25) };
            this.btnSend.Click += new System.EventHandler(this.btnSend_Click);
            this.btnClose = new DevExpress.XtraEditors.SimpleButton() { Text = "Zatvori", Location = new System.Drawing.Point(290, 72), Size = new System.Drawing.Size(120, 25) };
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            this.Controls.Add(new DevExpress.XtraEditors.LabelControl() { Text = "Poruka", Location = new System.Drawing.Point(12, 15) });
            this.Controls.Add(new DevExpress.XtraEditors.LabelControl() { Text = "Odgovor", Location = new System.Drawing.Point(12, 43) });
            this.Controls.Add(this.txtPoruka);
            this.Controls.Add(this.txtOdgovor);
            this.Controls.Add(this.btnSend);
            this.Controls.Add(this.btnClose);
            this.AcceptButton = this.btnSend;
            this.CancelButton = this.btnClose;
            this.ClientSize = new System.Drawing.Size(424, 110);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmEcho";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Echo";
            this.ResumeLayout(false);
        }
    }
}
