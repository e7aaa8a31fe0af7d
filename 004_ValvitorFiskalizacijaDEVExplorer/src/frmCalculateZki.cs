/*
 * Fills seven fields from an invoice object, lets the user edit them and computes the ZKI on
 * demand. The certificate subject is read from the settings at each click, so a change saved in
 * frmSettings applies without reopening this form. The certificate is looked up and stored in
 * HelperClass, the OIB is checked, and only then is the code computed.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using FiskalizacijaDEVcf.FiskalizacijaDEVcf.PopratneFunkcije;
using Valvitor.FiskalizacijaDEV.Explorer.AppSys.Classes;
using Valvitor.FiskalizacijaDEV.Explorer.Classes;
using Valvitor.FiskalizacijaDEV.Explorer.Properties;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    /// <summary>
    /// Calculates the ZKI of an invoice with the certificate named in the settings. The fields come
    /// from the selected invoice (a RacunZahtjev or RacunZahtjevWithSignature), or stay empty.
    /// </summary>
    public class frmCalculateZki : XtraForm
    {
        private TextEdit txtOib;
        private TextEdit txtDatVrijeme;
        private TextEdit txtBrOznRac;
        private TextEdit txtOznPosPr;
        private TextEdit txtOznNapUr;
        private TextEdit txtIznosUkupno;
        private TextEdit txtZki;
        private SimpleButton btnCalculate;
        private SimpleButton btnClose;

        /// <summary>
        /// Any other object, or null, leaves every field empty. The two invoice types are handled
        /// apart because they share field names but not a type.
        /// </summary>
        public frmCalculateZki(object obj)
        {
            InitializeComponent();

            if (obj is RacunZahtjev)
            {
                var racun = (RacunZahtjev)obj;
                Fill(racun.Oib, racun.DatVrijeme, racun.BrOznRac, racun.OznPosPr, racun.OznNapUr, racun.IznosUkupno);
            }
            else if (obj is RacunZahtjevWithSignature)
            {
                var racun = (RacunZahtjevWithSignature)obj;
                Fill(racun.Oib, racun.DatVrijeme, racun.BrOznRac, racun.OznPosPr, racun.OznNapUr, racun.IznosUkupno);
            }
        }

        private void Fill(string oib, string datVrijeme, string brOznRac, string oznPosPr, string oznNapUr, string iznosUkupno)
        {
            txtOib.Text = oib;
            txtDatVrijeme.Text = datVrijeme;
            txtBrOznRac.Text = brOznRac;
            txtOznPosPr.Text = oznPosPr;
            txtOznNapUr.Text = oznNapUr;
            txtIznosUkupno.Text = iznosUkupno;
        }

        private void btnCalculate_Click(object sender, EventArgs e)
        {
            string certificateSubject = Settings.Default.CertificateSubject;
            HelperClass.Certifikat = Potpisivanje.DohvatiCertifikat(certificateSubject);

            if (!HelperClass.CheckOib(txtOib.Text))
            {
                // Clears any earlier ZKI, so a failed check doesn't leave a code beside fields it
                // wasn't computed from.
                txtZki.Text = "";
                MessageBox.Show("OIB iz certifikata nije jednak OIB-u", "ZKI", MessageBoxButtons.OK, MessageBoxIcon.Information);
                return;
            }

            // The file keeps the time as "dd.MM.yyyyTHH:mm:ss"; the code is signed with a space.
            txtZki.Text = Razno.ZastitniKodIzracun(certificateSubject, txtOib.Text, txtDatVrijeme.Text.Replace("T", " "),
                txtBrOznRac.Text, txtOznPosPr.Text, txtOznNapUr.Text, txtIznosUkupno.Text);
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Rows are 28 pixels apart, and the label sits 3 pixels lower to line up with the box
        /// text. Row 6 (ZKI) puts the box at y 180, ending at 200, just above the buttons at 212.
        /// </summary>
        private TextEdit AddField(string caption, int row)
        {
            var label = new LabelControl() { Text = caption, Location = new System.Drawing.Point(12, 15 + row * 28) };
            var text = new TextEdit() { Location = new System.Drawing.Point(150, 12 + row * 28), Size = new System.Drawing.Size(260, 20) };
            this.Controls.Add(label);
            this.Controls.Add(text);
            return text;
        }

        /// <summary>
        /// Enter runs the calculation and Escape closes the form.
        /// </summary>
        private void InitializeComponent()
        {
            this.SuspendLayout();
            this.txtOib = AddField("OIB", 0);
            this.txtDatVrijeme = AddField("Datum i vrijeme", 1);
            this.txtBrOznRac = AddField("Broj računa", 2);
            this.txtOznPosPr = AddField("Poslovni prostor", 3);
            this.txtOznNapUr = AddField("Naplatni uređaj", 4);
            this.txtIznosUkupno = AddField("Ukupni iznos", 5);
            this.txtZki = AddField("ZKI", 6);
            this.txtZki.Properties.ReadOnly = true;
            this.btnCalculate = new DevExpress.XtraEditors.SimpleButton() { Text = "Izračunaj ZKI", Location = new System.Drawing.Point(150, 212), Size = new System.Drawing.Size(120, 25) };
            this.btnCalculate.Click += new System.EventHandler(this.btnCalculate_Click);
            this.btnClose = new DevExpress.XtraEditors.SimpleButton() { Text = "Zatvori", Location = new System.Drawing.Point(290, 212), Size = new System.Drawing.Size(120, 25) };
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            this.Controls.Add(this.btnCalculate);
            this.Controls.Add(this.btnClose);
            this.AcceptButton = this.btnCalculate;
            this.CancelButton = this.btnClose;
            this.ClientSize = new System.Drawing.Size(424, 250);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frmCalculateZki";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Izračun ZKI";
            this.ResumeLayout(false);
        }
    }
}
