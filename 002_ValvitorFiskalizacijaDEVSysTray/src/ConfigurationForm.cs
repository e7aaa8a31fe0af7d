/*
 * Edits the tray application's fiscal configuration in a two-tab dialog, and can also send the
 * business-premises data to the central system straight from the form. The constructor receives a
 * Configuration and a folder path. Load copies config values into the controls and fills defaults
 * where a value is null. Snimi copies them back, calls Save with that path, and sets NeedsRefresh.
 * Pošalji builds its request from the current control values rather than the saved config, so
 * unsaved edits are sent. Events raised by the send drive a shared stopwatch that times the
 * request.
 */
using System;
using System.Diagnostics;
using System.Windows.Forms;
using Valvitor.FiskalizacijaDEV.Schema;
using Valvitor.FiskalizacijaDEV.PopratneFunkcije;

namespace Valvitor.FiskalizacijaDEV.SysTray
{
    public partial class ConfigurationForm : Form
    {
        /// <summary>
        /// Stays false unless the user saves, so the caller can check it after the dialog closes to
        /// decide whether to reload the configuration.
        /// </summary>
        public bool NeedsRefresh { get; set; }
        private Configuration config;
        /// <summary>
        /// Serves both as the folder passed to Save and as the file dialog's starting directory.
        /// </summary>
        private string currentPath;
        private readonly Stopwatch stopWatch = new Stopwatch();


        public ConfigurationForm(Configuration config, string currentPath)
        {
            this.config = config;
            this.currentPath = currentPath;
            NeedsRefresh = false;
            InitializeComponent();
            // The window icon is built from the embedded MainIcon resource at 128×128.
            this.Icon = new System.Drawing.Icon(Valvitor.FiskalizacijaDEV.SysTray.Properties.Resources.MainIcon, new System.Drawing.Size(128,128));
        }

        private void ConfigurationForm_Load(object sender, EventArgs e)
        {
            this.txtOIB.Text = config.OIB;
            // USustavuPDV is stored as a string. Null defaults to checked; otherwise it must parse
            // as a Boolean string such as "True", which is what btnSnimi writes.
            this.cbUSustavuPDV.Checked =  config.USustavuPDV == null ? true : Convert.ToBoolean(config.USustavuPDV);
            this.txtOznPoslProstora.Text = config.OznakaPoslProstora == null ? "1" : config.OznakaPoslProstora;
            this.txtOznNaplUredjaja.Text = config.OznakaNaplatnogUredjaja == null ? "1" : config.OznakaNaplatnogUredjaja;
            // A null sequence mark selects N. A stored value other than "P" or "N" leaves both
            // radio buttons unchecked.
            this.rbP.Checked = "P".Equals(config.OznakaSlijednosti);
            this.rbN.Checked = config.OznakaSlijednosti == null || "N".Equals(config.OznakaSlijednosti);
            this.txtUlica.Text = config.Ulica;
            this.txtKucniBroj.Text = config.KucniBroj;
            this.txtDodatakKucBroj.Text = config.DodatakKucnomBroju == null ? "." : config.DodatakKucnomBroju;
            this.txtBrojPoste.Text = config.Posta;
            this.txtNaselje.Text = config.Naselje;
            this.txtOpcina.Text = config.Opcina;
            this.txtRadnoVrijeme.Text = config.RadnoVrijeme;
            // With no stored date, the picker keeps its designer default. The stored string is
            // parsed with the current culture, matching the culture used by ToString on save.
            if (config.DatumPocetka != null)
            {
                this.dtDatumPrimjene.Value = Convert.ToDateTime(config.DatumPocetka);
            }
            this.txtOznakaZatvaranja.Text = config.OznakaZatvaranja;
            this.txtOIBProgramera.Text = config.OIBprogramera;
            this.txtCertificateSubject.Text = config.CertificateSubject == null ? "FISKAL 1" : config.CertificateSubject;
            this.txtRequestFile.Text = config.RequestFile;
            this.txtResponseFile.Text = config.ResponseFile;
            this.txtUrl.Text = config.Url == null ? "https://cistest.apis-it.hr:8449/FiskalizacijaServiceTest" : config.Url;
        }

        private void btnOdustani_Click(object sender, EventArgs e)
        {
            //ovdje ne snimaš konfiguraciju
            this.Close();
        }


        private void btnSnimi_Click(object sender, EventArgs e)
        {
            config.OIB = this.txtOIB.Text ;
            config.USustavuPDV = this.cbUSustavuPDV.Checked.ToString();
            config.OznakaPoslProstora = this.txtOznPoslProstora.Text;
            config.OznakaNaplatnogUredjaja = this.txtOznNaplUredjaja.Text;
            // If neither radio button is checked, "P" is written.
            config.OznakaSlijednosti = this.rbN.Checked ? "N" : "P";
            config.Ulica = this.txtUlica.Text;
            config.KucniBroj = this.txtKucniBroj.Text;
            config.DodatakKucnomBroju = this.txtDodatakKucBroj.Text;
            config.Posta = this.txtBrojPoste.Text;
            config.Naselje = this.txtNaselje.Text;
            config.Opcina = this.txtOpcina.Text;
            config.RadnoVrijeme = this.txtRadnoVrijeme.Text;
            config.DatumPocetka = this.dtDatumPrimjene.Value.ToString();
            // Any text other than exactly "Z", including lowercase "z" or an empty box, is stored
            // as null.
            config.OznakaZatvaranja = this.txtOznakaZatvaranja.Text == "Z" ? "Z" : null;
            config.OIBprogramera = this.txtOIBProgramera.Text;
            config.CertificateSubject = this.txtCertificateSubject.Text;
            config.RequestFile = this.txtRequestFile.Text;
            config.ResponseFile = this.txtResponseFile.Text;
            config.Url = this.txtUrl.Text;

            // The config fields are already overwritten at this point. If Save throws, the
            // in-memory object keeps the edits while NeedsRefresh stays false and the form stays
            // open.
            config.Save(currentPath);
            

            NeedsRefresh = true;
            this.Close();
        }

        private void btnPosalji_Click(object sender, EventArgs e)
        {
            // Disabled so a second click cannot start another send. It is re-enabled by
            // cis_SoapMessageSent or by the failure branches below.
            btnPosalji.Enabled = false;
            // SpecNamj takes the programmer OIB field. DatumPocetkaPrimjene uses only the date
            // part of the picker, formatted by Razno.FormatirajDatum.
            PoslovniProstorType poslovniProstor = new PoslovniProstorType()
            {
                Oib = this.txtOIB.Text,
                OznPoslProstora = this.txtOznPoslProstora.Text,
                AdresniPodatak = new AdresniPodatakType()
                {
                    Item = new Schema.AdresaType()
                    {
                        Ulica = this.txtUlica.Text,
                        KucniBroj = this.txtKucniBroj.Text,
                        KucniBrojDodatak = this.txtDodatakKucBroj.Text,
                        BrojPoste = this.txtBrojPoste.Text,
                        Naselje = this.txtNaselje.Text,
                        Opcina = this.txtOpcina.Text
                    }
                },
                RadnoVrijeme = this.txtRadnoVrijeme.Text,
                SpecNamj = this.txtOIBProgramera.Text,
                DatumPocetkaPrimjene = Razno.FormatirajDatum(this.dtDatumPrimjene.Value.Date)
            };

            CentralniInformacijskiSustav cis = new CentralniInformacijskiSustav();

            cis.CisUrl = this.txtUrl.Text;

            // Each click creates a new CentralniInformacijskiSustav and subscribes to it, so
            // handlers do not pile up across sends on one instance.
            cis.SoapMessageSending += new EventHandler<CentralniInformacijskiSustavEventArgs>(cis_SoapMessageSending);
            cis.SoapMessageSent += new EventHandler<EventArgs>(cis_SoapMessageSent);
            try
            {
                var docRet = cis.PosaljiPoslovniProstor(poslovniProstor, this.txtCertificateSubject.Text);


                // A null returned document counts as a failed send; any non-null result counts as
                // success.
                if (docRet != null)
                {
                    MessageBox.Show(this, "Poslano dobro", "OK", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                }
                else
                {
                    stopWatch.Stop();
                    MessageBox.Show(this, "GREŠKA SLANJA", "ops", MessageBoxButtons.OK, MessageBoxIcon.Error);
                    btnPosalji.Enabled = true;
                }


            }
            catch (Exception ex)
            {
                stopWatch.Stop();
                MessageBox.Show(this, ex.Message + "\n" + ex.StackTrace, "greška", MessageBoxButtons.OK, MessageBoxIcon.Error);
                btnPosalji.Enabled = true;
            }
        }

        void cis_SoapMessageSending(object sender, CentralniInformacijskiSustavEventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            stopWatch.Restart();
            // DoEvents pumps pending messages so the wait cursor can show while the send runs on
            // the UI thread.
            Application.DoEvents();
        }
        void cis_SoapMessageSent(object sender, EventArgs e)
        {
            stopWatch.Stop();
            btnPosalji.Enabled = true;
            // TotalSeconds is a double printed with default formatting and the current culture's
            // decimal separator, so 1.25 s shows as "Vrijeme: 1.25 s" or "Vrijeme: 1,25 s".
            lblVrijeme.Text = string.Format("Vrijeme: {0} s", stopWatch.Elapsed.TotalSeconds);
            Application.DoEvents();
            // Elapsed must be read before Reset. The stopwatch is a field shared by every send.
            stopWatch.Reset();
            Cursor.Current = Cursors.Default;
        }

        /// <summary>
        /// Returns the chosen path, or null when the dialog is cancelled. Existence and name checks
        /// are off, so the user can type a file that does not exist yet.
        /// </summary>
        private string getFileName()
        {
            OpenFileDialog diagFile = new OpenFileDialog();
            diagFile.CheckFileExists = false;
            diagFile.CheckPathExists = false;
            diagFile.Multiselect = false;
            diagFile.ValidateNames = false;
            diagFile.RestoreDirectory = true;
            diagFile.InitialDirectory = currentPath;
            if (DialogResult.OK == diagFile.ShowDialog())
                return diagFile.FileName;

            return null;
        }

        /// <summary>
        /// A null or empty result leaves the current text unchanged; btnResponseFile_Click follows
        /// the same rule for its own field.
        /// </summary>
        private void btnRequestFile_Click(object sender, EventArgs e)
        {
            string fileName = getFileName();
            if (!string.IsNullOrEmpty(fileName))
            {
                txtRequestFile.Text = fileName;
            }
        }

        private void btnResponseFile_Click(object sender, EventArgs e)
        {
            string fileName = getFileName();
            if (!string.IsNullOrEmpty(fileName))
            {
                txtResponseFile.Text = fileName;
            }
        }
    }
}
