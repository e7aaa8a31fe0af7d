/*
 * Shows a read-only dialog with the values of one PoslovniProstorZahtjevWithSignature: message
 * identifiers, business-premises address data and the signature and certificate values. The
 * constructor builds the controls first and then keeps the object. The Load handler copies each
 * string property into its matching text edit. The dialog closes from the close button or from the
 * Escape key. InitializeComponent takes positions and captions from the form's resources under
 * each control's name and makes every text edit read-only.
 */
using System;
using System.ComponentModel;
using System.Drawing;
using DevExpress.XtraEditors;
using Valvitor.FiskalizacijaDEV.Explorer.Classes;

namespace Valvitor.FiskalizacijaDEV.Explorer
{
    public class frmViewPoslovniProstorZahtjevWithSignature : XtraForm
    {    
          #region "FIELDS"
            /// <summary>
            /// Source of every displayed value; it may be null, which leaves all text edits empty.
            /// </summary>
            private PoslovniProstorZahtjevWithSignature _objPoslovniProstorZahtjevWithSignature;
            private System.ComponentModel.IContainer components = null;
            private LabelControl labelControl1;
            private TextEdit txtIdPoruke;
            private LabelControl labelControl2;
            private TextEdit txtDatumVrijeme;
            private LabelControl labelControl3;
            private TextEdit txtId;
            private LabelControl labelControl4;
            private TextEdit txtURI;
            private LabelControl labelControl5;
            private TextEdit txtDigestValue;
            private LabelControl labelControl6;
            private TextEdit txtSignatureValue;
            private LabelControl labelControl7;
            private TextEdit txtX509IssuerName;
            private LabelControl labelControl8;
            private TextEdit txtX509SerialNumber;
            private LabelControl labelControl9;
            private TextEdit txtX509Certificate;
            private SimpleButton btnClose;
            private LabelControl labelControl10;
            private TextEdit txtOib;
            private LabelControl labelControl11;
            private TextEdit txtOznPoslProstora;
            private LabelControl labelControl12;
            private TextEdit txtUlica;
            private LabelControl labelControl13;
            private TextEdit txtKucniBroj;
            private TextEdit txtKucniBrojDodatak;
            private LabelControl labelControl14;
            private LabelControl labelControl15;
            private TextEdit txtBrojPoste;
            private LabelControl labelControl16;
            private TextEdit txtNaselje;
            private LabelControl labelControl17;
            private TextEdit txtOpcina;
            private LabelControl labelControl18;
            private TextEdit txtRadnoVrijeme;
            private LabelControl labelControl19;
            private TextEdit txtDatumPocetkaPrimjene;
          #endregion

          #region "CONSTRUCTOR"
            public frmViewPoslovniProstorZahtjevWithSignature(PoslovniProstorZahtjevWithSignature objPoslovniProstorZahtjevWithSignature)
            {
                // The controls must exist before anything touches them. Storing the object
                // afterwards is fine because nothing reads it until the Load event fires.
                InitializeComponent();

                _objPoslovniProstorZahtjevWithSignature = objPoslovniProstorZahtjevWithSignature;
            }
          #endregion

          #region "EVENT HANDLERS"

              #region "FORM RELATED"
                    private void frmViewPoslovniProstorZahtjevWithSignature_Load(object sender, EventArgs e)
                    {
                         // With a null object the handler does nothing, so the dialog still opens,
                         // with blank fields, instead of throwing.
                         if (_objPoslovniProstorZahtjevWithSignature  != null)
                         {
                             // Each edit receives its property string unchanged, with no
                             // formatting or parsing. The edits are read-only and nothing writes
                             // back, so the object is never modified here.
                             txtDatumVrijeme.Text = _objPoslovniProstorZahtjevWithSignature.DatumVrijeme;
                             txtDigestValue.Text = _objPoslovniProstorZahtjevWithSignature.DigestValue;
                             txtId.Text = _objPoslovniProstorZahtjevWithSignature.Id;
                             txtIdPoruke.Text = _objPoslovniProstorZahtjevWithSignature.IdPoruke;
                             txtSignatureValue.Text = _objPoslovniProstorZahtjevWithSignature.SignatureValue;
                             txtURI.Text = _objPoslovniProstorZahtjevWithSignature.URI;
                             txtX509Certificate.Text = _objPoslovniProstorZahtjevWithSignature.X509Certificate;
                             txtX509IssuerName.Text = _objPoslovniProstorZahtjevWithSignature.X509IssuerName;
                             txtX509SerialNumber.Text = _objPoslovniProstorZahtjevWithSignature.X509SerialNumber;
                             txtBrojPoste.Text = _objPoslovniProstorZahtjevWithSignature.BrojPoste;
                             txtDatumPocetkaPrimjene.Text = _objPoslovniProstorZahtjevWithSignature.DatumPocetkaPrimjene;
                             txtKucniBroj.Text = _objPoslovniProstorZahtjevWithSignature.KucniBroj;
                             txtKucniBrojDodatak.Text = _objPoslovniProstorZahtjevWithSignature.KucniBrojDodatak;
                             txtNaselje.Text = _objPoslovniProstorZahtjevWithSignature.Naselje;
                             txtOib.Text = _objPoslovniProstorZahtjevWithSignature.Oib;
                             txtOpcina.Text = _objPoslovniProstorZahtjevWithSignature.Opcina;
                             txtOznPoslProstora.Text = _objPoslovniProstorZahtjevWithSignature.OznPoslProstora;
                             txtRadnoVrijeme.Text = _objPoslovniProstorZahtjevWithSignature.RadnoVrijeme;
                             txtUlica.Text = _objPoslovniProstorZahtjevWithSignature.Ulica;
                         }
                    }

                    private void btnClose_Click(object sender, EventArgs e)
                    {
                        this.Close();
                    }

                    /// <summary>
                    /// KeyPreview is set to true in InitializeComponent, so the form sees Escape
                    /// before a focused text edit does. This handler then closes the dialog from
                    /// anywhere in it.
                    /// </summary>
                    private void frmViewPoslovniProstorZahtjevWithSignature_KeyDown(object sender, System.Windows.Forms.KeyEventArgs e)
                    {
                        if (e.KeyCode == System.Windows.Forms.Keys.Escape)
                        {
                            this.Close();
                        }
                    }
              #endregion
          #endregion

          #region "DESIGNER"
            /// <summary>
            /// Disposes the designer container only when called from Dispose() and not from the
            /// finalizer, then lets the base form release its controls.
            /// </summary>
            protected override void Dispose(bool disposing)
            {
                if (disposing && (components != null))
                {
                    components.Dispose();
                }
                base.Dispose(disposing);
            }

            /// <summary>
            /// ApplyResources looks up entries keyed by the given name, so the name must match the
            /// resource keys. ReadOnly is set last, after the resources are applied, which keeps
            /// every edit view-only.
            /// </summary>
            private static void SetupReadOnlyEdit(ComponentResourceManager resources, TextEdit edit, string name)
            {
                resources.ApplyResources(edit, name);
                edit.Name = name;
                edit.Properties.ReadOnly = true;
            }

            /// <summary>
            /// Same as SetupReadOnlyEdit but without ReadOnly. A label's caption and placement come
            /// entirely from the resource entries under its name.
            /// </summary>
            private static void SetupLabel(ComponentResourceManager resources, LabelControl label, string name)
            {
                resources.ApplyResources(label, name);
                label.Name = name;
            }

            /// <summary>
            /// BeginInit on every edit's Properties and SuspendLayout batch the changes until the
            /// matching EndInit, ResumeLayout and PerformLayout at the end. The same edits array
            /// drives both loops, so every BeginInit gets its EndInit.
            /// </summary>
            private void InitializeComponent()
            {
                ComponentResourceManager resources = new ComponentResourceManager(typeof(frmViewPoslovniProstorZahtjevWithSignature));
                this.labelControl1 = new LabelControl();
                this.txtIdPoruke = new TextEdit();
                this.labelControl2 = new LabelControl();
                this.txtDatumVrijeme = new TextEdit();
                this.labelControl3 = new LabelControl();
                this.txtId = new TextEdit();
                this.labelControl4 = new LabelControl();
                this.txtURI = new TextEdit();
                this.labelControl5 = new LabelControl();
                this.txtDigestValue = new TextEdit();
                this.labelControl6 = new LabelControl();
                this.txtSignatureValue = new TextEdit();
                this.labelControl7 = new LabelControl();
                this.txtX509IssuerName = new TextEdit();
                this.labelControl8 = new LabelControl();
                this.txtX509SerialNumber = new TextEdit();
                this.labelControl9 = new LabelControl();
                this.txtX509Certificate = new TextEdit();
                this.btnClose = new SimpleButton();
                this.labelControl10 = new LabelControl();
                this.txtOib = new TextEdit();
                this.labelControl11 = new LabelControl();
                this.txtOznPoslProstora = new TextEdit();
                this.labelControl12 = new LabelControl();
                this.txtUlica = new TextEdit();
                this.labelControl13 = new LabelControl();
                this.txtKucniBroj = new TextEdit();
                this.txtKucniBrojDodatak = new TextEdit();
                this.labelControl14 = new LabelControl();
                this.labelControl15 = new LabelControl();
                this.txtBrojPoste = new TextEdit();
                this.labelControl16 = new LabelControl();
                this.txtNaselje = new TextEdit();
                this.labelControl17 = new LabelControl();
                this.txtOpcina = new TextEdit();
                this.labelControl18 = new LabelControl();
                this.txtRadnoVrijeme = new TextEdit();
                this.labelControl19 = new LabelControl();
                this.txtDatumPocetkaPrimjene = new TextEdit();

                TextEdit[] edits = new TextEdit[]
                {
                    this.txtIdPoruke, this.txtDatumVrijeme, this.txtId, this.txtURI, this.txtDigestValue,
                    this.txtSignatureValue, this.txtX509IssuerName, this.txtX509SerialNumber, this.txtX509Certificate,
                    this.txtOib, this.txtOznPoslProstora, this.txtUlica, this.txtKucniBroj, this.txtKucniBrojDodatak,
                    this.txtBrojPoste, this.txtNaselje, this.txtOpcina, this.txtRadnoVrijeme, this.txtDatumPocetkaPrimjene
                };

                foreach (TextEdit edit in edits)
                {
                    ((ISupportInitialize)edit.Properties).BeginInit();
                }
                this.SuspendLayout();

                SetupLabel(resources, this.labelControl1, "labelControl1");
                SetupReadOnlyEdit(resources, this.txtIdPoruke, "txtIdPoruke");
                SetupLabel(resources, this.labelControl2, "labelControl2");
                SetupReadOnlyEdit(resources, this.txtDatumVrijeme, "txtDatumVrijeme");
                SetupLabel(resources, this.labelControl3, "labelControl3");
                SetupReadOnlyEdit(resources, this.txtId, "txtId");
                SetupLabel(resources, this.labelControl4, "labelControl4");
                SetupReadOnlyEdit(resources, this.txtURI, "txtURI");
                SetupLabel(resources, this.labelControl5, "labelControl5");
                SetupReadOnlyEdit(resources, this.txtDigestValue, "txtDigestValue");
                SetupLabel(resources, this.labelControl6, "labelControl6");
                SetupReadOnlyEdit(resources, this.txtSignatureValue, "txtSignatureValue");
                SetupLabel(resources, this.labelControl7, "labelControl7");
                SetupReadOnlyEdit(resources, this.txtX509IssuerName, "txtX509IssuerName");
                SetupLabel(resources, this.labelControl8, "labelControl8");
                SetupReadOnlyEdit(resources, this.txtX509SerialNumber, "txtX509SerialNumber");
                SetupLabel(resources, this.labelControl9, "labelControl9");
                SetupReadOnlyEdit(resources, this.txtX509Certificate, "txtX509Certificate");

                resources.ApplyResources(this.btnClose, "btnClose");
                this.btnClose.Name = "btnClose";
                this.btnClose.Click += new EventHandler(this.btnClose_Click);

                SetupLabel(resources, this.labelControl10, "labelControl10");
                SetupReadOnlyEdit(resources, this.txtOib, "txtOib");
                SetupLabel(resources, this.labelControl11, "labelControl11");
                SetupReadOnlyEdit(resources, this.txtOznPoslProstora, "txtOznPoslProstora");
                SetupLabel(resources, this.labelControl12, "labelControl12");
                SetupReadOnlyEdit(resources, this.txtUlica, "txtUlica");
                SetupLabel(resources, this.labelControl13, "labelControl13");
                SetupReadOnlyEdit(resources, this.txtKucniBroj, "txtKucniBroj");
                SetupReadOnlyEdit(resources, this.txtKucniBrojDodatak, "txtKucniBrojDodatak");
                SetupLabel(resources, this.labelControl14, "labelControl14");
                SetupLabel(resources, this.labelControl15, "labelControl15");
                SetupReadOnlyEdit(resources, this.txtBrojPoste, "txtBrojPoste");
                SetupLabel(resources, this.labelControl16, "labelControl16");
                SetupReadOnlyEdit(resources, this.txtNaselje, "txtNaselje");
                SetupLabel(resources, this.labelControl17, "labelControl17");
                SetupReadOnlyEdit(resources, this.txtOpcina, "txtOpcina");
                SetupLabel(resources, this.labelControl18, "labelControl18");
                SetupReadOnlyEdit(resources, this.txtRadnoVrijeme, "txtRadnoVrijeme");
                SetupLabel(resources, this.labelControl19, "labelControl19");
                SetupReadOnlyEdit(resources, this.txtDatumPocetkaPrimjene, "txtDatumPocetkaPrimjene");

                resources.ApplyResources(this, "$this");
                this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
                this.Controls.Add(this.btnClose);
                this.Controls.Add(this.txtX509Certificate);
                this.Controls.Add(this.labelControl9);
                this.Controls.Add(this.txtX509SerialNumber);
                this.Controls.Add(this.labelControl8);
                this.Controls.Add(this.txtSignatureValue);
                this.Controls.Add(this.txtX509IssuerName);
                this.Controls.Add(this.labelControl6);
                this.Controls.Add(this.labelControl7);
                this.Controls.Add(this.txtDigestValue);
                this.Controls.Add(this.labelControl5);
                this.Controls.Add(this.txtURI);
                this.Controls.Add(this.labelControl4);
                this.Controls.Add(this.txtId);
                this.Controls.Add(this.labelControl3);
                this.Controls.Add(this.txtDatumPocetkaPrimjene);
                this.Controls.Add(this.txtRadnoVrijeme);
                this.Controls.Add(this.txtNaselje);
                this.Controls.Add(this.labelControl19);
                this.Controls.Add(this.txtKucniBrojDodatak);
                this.Controls.Add(this.labelControl18);
                this.Controls.Add(this.labelControl16);
                this.Controls.Add(this.txtUlica);
                this.Controls.Add(this.labelControl14);
                this.Controls.Add(this.txtOpcina);
                this.Controls.Add(this.txtBrojPoste);
                this.Controls.Add(this.labelControl17);
                this.Controls.Add(this.labelControl12);
                this.Controls.Add(this.labelControl15);
                this.Controls.Add(this.txtKucniBroj);
                this.Controls.Add(this.labelControl13);
                this.Controls.Add(this.txtOznPoslProstora);
                this.Controls.Add(this.labelControl11);
                this.Controls.Add(this.txtOib);
                this.Controls.Add(this.labelControl10);
                this.Controls.Add(this.txtDatumVrijeme);
                this.Controls.Add(this.labelControl2);
                this.Controls.Add(this.txtIdPoruke);
                this.Controls.Add(this.labelControl1);
                this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
                this.KeyPreview = true;
                this.MaximizeBox = false;
                this.Name = "frmViewPoslovniProstorZahtjevWithSignature";
                this.Load += new EventHandler(this.frmViewPoslovniProstorZahtjevWithSignature_Load);
                this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmViewPoslovniProstorZahtjevWithSignature_KeyDown);

                foreach (TextEdit edit in edits)
                {
                    ((ISupportInitialize)edit.Properties).EndInit();
                }
                this.ResumeLayout(false);
                this.PerformLayout();
            }
          #endregion
    }
}
