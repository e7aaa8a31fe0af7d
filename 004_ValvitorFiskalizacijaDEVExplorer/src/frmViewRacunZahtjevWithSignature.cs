/*
 * Shows one RacunZahtjevWithSignature object in a read-only window. The constructor stores the
 * object, and the Load handler copies each of its string properties into the matching text box
 * from the designer layout. The first group of boxes holds signature and certificate values; the
 * second holds the invoice request values. The window closes on the Close button or on Escape, and
 * Escape works from any focused control because the designer sets KeyPreview.
 */
using System;
using DevExpress.XtraEditors;
using Valvitor.FiskalizacijaDEV.Explorer.Classes;

namespace Valvitor.FiskalizacijaDEV.Explorer {
    public partial class frmViewRacunZahtjevWithSignature : XtraForm {

        /// <summary>
        /// Held from construction until Load runs and read only there, so changes made to the
        /// object after Load are not shown.
        /// </summary>
        private RacunZahtjevWithSignature _objRacunZahtjevWithSignature;

        /// <summary>
        /// InitializeComponent must run first so the text boxes exist before Load fills them; a
        /// null argument is accepted.
        /// </summary>
        public frmViewRacunZahtjevWithSignature(RacunZahtjevWithSignature objRacunZahtjevWithSignature) {
            InitializeComponent();
            _objRacunZahtjevWithSignature = objRacunZahtjevWithSignature;
        }

        private void frmViewRacunZahtjevWithSignature_Load(object sender, EventArgs e) {
            // With a null object every box stays empty and the form still opens normally.
            if (_objRacunZahtjevWithSignature != null) {

                txtDatumVrijeme.Text = _objRacunZahtjevWithSignature.DatumVrijeme;
                txtDigestValue.Text = _objRacunZahtjevWithSignature.DigestValue;
                txtId.Text = _objRacunZahtjevWithSignature.Id;
                txtIdPoruke.Text = _objRacunZahtjevWithSignature.IdPoruke;
                txtSignatureValue.Text = _objRacunZahtjevWithSignature.SignatureValue;
                txtURI.Text = _objRacunZahtjevWithSignature.URI;
				txtX509Certificate.Text = _objRacunZahtjevWithSignature.X509Certificate;
                txtX509IssuerName.Text = _objRacunZahtjevWithSignature.X509IssuerName;
                txtX509SerialNumber.Text = _objRacunZahtjevWithSignature.X509SerialNumber;

                txtBrOznRac.Text = _objRacunZahtjevWithSignature.BrOznRac;
                txtOsnovica.Text = _objRacunZahtjevWithSignature.Osnovica;
                txtOznSlijed.Text = _objRacunZahtjevWithSignature.OznSlijed;
                txtOznPosPr.Text = _objRacunZahtjevWithSignature.OznPosPr;
                txtOib.Text = _objRacunZahtjevWithSignature.Oib;
                txtOznNapUr.Text = _objRacunZahtjevWithSignature.OznNapUr;
                txtUSustPdv.Text = _objRacunZahtjevWithSignature.USustPdv;
                txtStopa.Text = _objRacunZahtjevWithSignature.Stopa;
                txtDatVrijeme.Text = _objRacunZahtjevWithSignature.DatVrijeme;
                txtIznos.Text = _objRacunZahtjevWithSignature.Iznos;
                txtIznosUkupno.Text = _objRacunZahtjevWithSignature.IznosUkupno;
                txtNacinPlac.Text = _objRacunZahtjevWithSignature.NacinPlac;
                txtZastKod.Text = _objRacunZahtjevWithSignature.ZastKod;
                txtOibOper.Text = _objRacunZahtjevWithSignature.OibOper;
                txtNakDost.Text = _objRacunZahtjevWithSignature.NakDost;
            }
        }

        private void btnClose_Click(object sender, EventArgs e) {
            Close();
        }

        private void frmViewRacunZahtjevWithSignature_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e) {

            // Any other key falls through unhandled.
            if (e.KeyCode == System.Windows.Forms.Keys.Escape) {
                Close();
            }

        }
    }
}
