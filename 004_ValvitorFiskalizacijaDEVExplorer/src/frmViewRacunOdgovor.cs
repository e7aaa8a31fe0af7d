/*
 * Shows one RacunOdgovor, including its signature and certificate fields, as read-only text in a
 * dialog. The constructor stores the object, the Load handler fills the editors from it, and the
 * close button or Escape closes the form.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using Valvitor.FiskalizacijaDEV.Explorer.Classes;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    public partial class frmViewRacunOdgovor : DevExpress.XtraEditors.XtraForm
    {
        private RacunOdgovor _objRacunOdgovor;
        public frmViewRacunOdgovor(RacunOdgovor objRacunOdgovor)
        {
            InitializeComponent();
            _objRacunOdgovor = objRacunOdgovor;
        }

        private void frmViewRacunOdgovor_Load(object sender, EventArgs e)
        {
            // A null response leaves every editor as InitializeComponent set it.
            if (_objRacunOdgovor != null)
            {
                // Each property goes straight into Text with no formatting, so a date or serial
                // number shows exactly as the object holds it.
                this.txtDatumVrijeme.Text = _objRacunOdgovor.DatumVrijeme;
                this.txtJir.Text = _objRacunOdgovor.Jir;
                this.txtDigestValue.Text = _objRacunOdgovor.DigestValue;
                this.txtId.Text = _objRacunOdgovor.Id;
                this.txtIdPoruke.Text = _objRacunOdgovor.IdPoruke;
                this.txtSignatureValue.Text = _objRacunOdgovor.SignatureValue;
                this.txtURI.Text = _objRacunOdgovor.URI;
                this.txtX509Certificate.Text = _objRacunOdgovor.X509Certificate;
                this.txtX509IssuerName.Text = _objRacunOdgovor.X509IssuerName;
                this.txtX509SerialNumber.Text = _objRacunOdgovor.X509SerialNumber;
            }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Because the designer sets KeyPreview, the form gets Escape before the focused editor
        /// does.
        /// </summary>
        private void frmViewRacunOdgovor_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
            {
                this.Close();
            }
        }
    }
}
