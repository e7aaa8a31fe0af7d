/*
 * Shows one PoslovniProstorZahtjev in a read-only dialog. The constructor keeps the object, the
 * Load handler copies its fields into the text editors, and either the close button or Escape
 * closes the form. InitializeComponent makes every editor read-only, so nothing typed here flows
 * back to the object.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using Valvitor.FiskalizacijaDEV.Explorer.Classes;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    public partial class frmViewPoslovniProstorZahtjev : DevExpress.XtraEditors.XtraForm
    {
        /// <summary>
        /// Set once in the constructor and read only when the form loads. It may be null.
        /// </summary>
        private PoslovniProstorZahtjev _objPoslovniProstorZahtjev;
        public frmViewPoslovniProstorZahtjev(PoslovniProstorZahtjev objPoslovniProstorZahtjev)
        {
            // Must run first so the editor controls exist before the Load handler writes into
            // them.
            InitializeComponent();
            _objPoslovniProstorZahtjev = objPoslovniProstorZahtjev;
        }

        private void frmViewPoslovniProstorZahtjev_Load(object sender, EventArgs e)
        {
            // With a null object, no error is raised and every editor keeps what
            // InitializeComponent gave it.
            if (_objPoslovniProstorZahtjev != null)
            {
                this.txtDatumVrijeme.Text = _objPoslovniProstorZahtjev.DatumVrijeme;
                this.txtIdPoruke.Text = _objPoslovniProstorZahtjev.IdPoruke;
                this.txtBrojPoste.Text = _objPoslovniProstorZahtjev.BrojPoste;
                this.txtDatumPocetkaPrimjene.Text = _objPoslovniProstorZahtjev.DatumPocetkaPrimjene;
                this.txtKucniBroj.Text = _objPoslovniProstorZahtjev.KucniBroj;
                this.txtKucniBrojDodatak.Text = _objPoslovniProstorZahtjev.KucniBrojDodatak;
                this.txtNaselje.Text = _objPoslovniProstorZahtjev.Naselje;
                this.txtOib.Text = _objPoslovniProstorZahtjev.Oib;
                this.txtOpcina.Text = _objPoslovniProstorZahtjev.Opcina;
                this.txtOznPoslProstora.Text = _objPoslovniProstorZahtjev.OznPoslProstora;
                this.txtRadnoVrijeme.Text = _objPoslovniProstorZahtjev.RadnoVrijeme;
                this.txtUlica.Text = _objPoslovniProstorZahtjev.Ulica;
            }
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// KeyPreview is on, so this handler sees Escape even while a text editor has focus.
        /// </summary>
        private void  frmViewPoslovniProstorZahtjev_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
            {
                this.Close();
            }
        }
    }
}
