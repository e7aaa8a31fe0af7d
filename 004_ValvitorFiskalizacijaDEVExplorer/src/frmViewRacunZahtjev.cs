/*
 * A read-only DevExpress dialog that shows the fields of one RacunZahtjev. The constructor only
 * stores the object. The Load handler then copies each string property into its matching text box.
 * Because that copy happens once, at Load, later changes to the object are not reflected. The
 * dialog closes from the button or from Escape; Escape reaches the form because
 * InitializeComponent sets KeyPreview.
 */
namespace Valvitor.FiskalizacijaDEV.Explorer
{
    using System;
    using System.ComponentModel;
    using System.Windows.Forms;
    using DevExpress.XtraEditors;
    using Valvitor.FiskalizacijaDEV.Explorer.Classes;

    public class frmViewRacunZahtjev : XtraForm
    {
        /// <summary>
        /// Held by reference and read only in the Load handler. If it is null, every box stays
        /// empty.
        /// </summary>
        private RacunZahtjev _objRacunZahtjev;
        private IContainer components;
        private LabelControl labelControl1;
        private TextEdit txtIdPoruke;
        private LabelControl labelControl2;
        private TextEdit txtDatumVrijeme;
        private SimpleButton btnClose;
        private LabelControl labelControl10;
        private TextEdit txtOib;
        private LabelControl labelControl11;
        private TextEdit txtUSustPdv;
        private LabelControl labelControl12;
        private TextEdit txtDatVrijeme;
        private LabelControl labelControl13;
        private TextEdit txtOznSlijed;
        private LabelControl labelControl15;
        private TextEdit txtBrOznRac;
        private LabelControl labelControl16;
        private TextEdit txtOznPosPr;
        private LabelControl labelControl17;
        private TextEdit txtOznNapUr;
        private LabelControl labelControl18;
        private TextEdit txtStopa;
        private LabelControl labelControl19;
        private TextEdit txtOsnovica;
        private LabelControl labelControl20;
        private TextEdit txtIznos;
        private LabelControl labelControl21;
        private TextEdit txtIznosUkupno;
        private LabelControl labelControl22;
        private TextEdit txtNacinPlac;
        private LabelControl labelControl23;
        private TextEdit txtOibOper;
        private LabelControl labelControl24;
        private TextEdit txtZastKod;
        private LabelControl labelControl25;
        private TextEdit txtNakDost;

        public frmViewRacunZahtjev(RacunZahtjev objRacunZahtjev)
        {
            // The text boxes are created here, but they are filled only at Load. Any change made
            // to the object before the form is shown therefore still appears.
            this.InitializeComponent();
            this._objRacunZahtjev = objRacunZahtjev;
        }

        private void btnClose_Click(object sender, EventArgs e)
        {
            base.Close();
        }

        /// <summary>
        /// This handler sees Escape even while a read-only text box has focus, because KeyPreview
        /// is true.
        /// </summary>
        private void frmViewRacunZahtjev_KeyDown(object sender, KeyEventArgs e)
        {
            if (e.KeyCode == Keys.Escape)
            {
                base.Close();
            }
        }

        private void frmViewRacunZahtjev_Load(object sender, EventArgs e)
        {
            // A null request skips the copy instead of throwing, so the form opens with blank
            // fields.
            if (this._objRacunZahtjev != null)
            {
                this.txtDatumVrijeme.Text = this._objRacunZahtjev.DatumVrijeme;
                this.txtIdPoruke.Text = this._objRacunZahtjev.IdPoruke;
                this.txtBrOznRac.Text = this._objRacunZahtjev.BrOznRac;
                this.txtOsnovica.Text = this._objRacunZahtjev.Osnovica;
                this.txtOznSlijed.Text = this._objRacunZahtjev.OznSlijed;
                this.txtOznPosPr.Text = this._objRacunZahtjev.OznPosPr;
                this.txtOib.Text = this._objRacunZahtjev.Oib;
                this.txtOznNapUr.Text = this._objRacunZahtjev.OznNapUr;
                this.txtUSustPdv.Text = this._objRacunZahtjev.USustPdv;
                this.txtStopa.Text = this._objRacunZahtjev.Stopa;
                this.txtDatVrijeme.Text = this._objRacunZahtjev.DatVrijeme;
                this.txtIznos.Text = this._objRacunZahtjev.Iznos;
                this.txtIznosUkupno.Text = this._objRacunZahtjev.IznosUkupno;
                this.txtNacinPlac.Text = this._objRacunZahtjev.NacinPlac;
                this.txtZastKod.Text = this._objRacunZahtjev.ZastKod;
                this.txtOibOper.Text = this._objRacunZahtjev.OibOper;
                this.txtNakDost.Text = this._objRacunZahtjev.NakDost;
            }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (this.components != null))
            {
                this.components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds every label and text box and loads its text, position and size from the form's
        /// resources through ApplyResources. It marks all seventeen text boxes ReadOnly.
        /// BeginInit/EndInit and SuspendLayout/ResumeLayout bracket the setup so that layout runs
        /// once, at the end. It also wires the Load and KeyDown handlers that the rest of the form
        /// depends on.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager manager = new System.ComponentModel.ComponentResourceManager(typeof(frmViewRacunZahtjev));
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.txtIdPoruke = new DevExpress.XtraEditors.TextEdit();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.txtDatumVrijeme = new DevExpress.XtraEditors.TextEdit();
            this.btnClose = new DevExpress.XtraEditors.SimpleButton();
            this.labelControl10 = new DevExpress.XtraEditors.LabelControl();
            this.txtOib = new DevExpress.XtraEditors.TextEdit();
            this.labelControl11 = new DevExpress.XtraEditors.LabelControl();
            this.txtUSustPdv = new DevExpress.XtraEditors.TextEdit();
            this.labelControl12 = new DevExpress.XtraEditors.LabelControl();
            this.txtDatVrijeme = new DevExpress.XtraEditors.TextEdit();
            this.labelControl13 = new DevExpress.XtraEditors.LabelControl();
            this.txtOznSlijed = new DevExpress.XtraEditors.TextEdit();
            this.labelControl15 = new DevExpress.XtraEditors.LabelControl();
            this.txtBrOznRac = new DevExpress.XtraEditors.TextEdit();
            this.labelControl16 = new DevExpress.XtraEditors.LabelControl();
            this.txtOznPosPr = new DevExpress.XtraEditors.TextEdit();
            this.labelControl17 = new DevExpress.XtraEditors.LabelControl();
            this.txtOznNapUr = new DevExpress.XtraEditors.TextEdit();
            this.labelControl18 = new DevExpress.XtraEditors.LabelControl();
            this.txtStopa = new DevExpress.XtraEditors.TextEdit();
            this.labelControl19 = new DevExpress.XtraEditors.LabelControl();
            this.txtOsnovica = new DevExpress.XtraEditors.TextEdit();
            this.labelControl20 = new DevExpress.XtraEditors.LabelControl();
            this.txtIznos = new DevExpress.XtraEditors.TextEdit();
            this.labelControl21 = new DevExpress.XtraEditors.LabelControl();
            this.txtIznosUkupno = new DevExpress.XtraEditors.TextEdit();
            this.labelControl22 = new DevExpress.XtraEditors.LabelControl();
            this.txtNacinPlac = new DevExpress.XtraEditors.TextEdit();
            this.labelControl23 = new DevExpress.XtraEditors.LabelControl();
            this.txtOibOper = new DevExpress.XtraEditors.TextEdit();
            this.labelControl24 = new DevExpress.XtraEditors.LabelControl();
            this.txtZastKod = new DevExpress.XtraEditors.TextEdit();
            this.labelControl25 = new DevExpress.XtraEditors.LabelControl();
            this.txtNakDost = new DevExpress.XtraEditors.TextEdit();
            this.txtIdPoruke.Properties.BeginInit();
            this.txtDatumVrijeme.Properties.BeginInit();
            this.txtOib.Properties.BeginInit();
            this.txtUSustPdv.Properties.BeginInit();
            this.txtDatVrijeme.Properties.BeginInit();
            this.txtOznSlijed.Properties.BeginInit();
            this.txtBrOznRac.Properties.BeginInit();
            this.txtOznPosPr.Properties.BeginInit();
            this.txtOznNapUr.Properties.BeginInit();
            this.txtStopa.Properties.BeginInit();
            this.txtOsnovica.Properties.BeginInit();
            this.txtIznos.Properties.BeginInit();
            this.txtIznosUkupno.Properties.BeginInit();
            this.txtNacinPlac.Properties.BeginInit();
            this.txtOibOper.Properties.BeginInit();
            this.txtZastKod.Properties.BeginInit();
            this.txtNakDost.Properties.BeginInit();
            base.SuspendLayout();
            manager.ApplyResources(this.labelControl1, "labelControl1");
            this.labelControl1.Name = "labelControl1";
            manager.ApplyResources(this.txtIdPoruke, "txtIdPoruke");
            this.txtIdPoruke.Name = "txtIdPoruke";
            this.txtIdPoruke.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl2, "labelControl2");
            this.labelControl2.Name = "labelControl2";
            manager.ApplyResources(this.txtDatumVrijeme, "txtDatumVrijeme");
            this.txtDatumVrijeme.Name = "txtDatumVrijeme";
            this.txtDatumVrijeme.Properties.ReadOnly = true;
            manager.ApplyResources(this.btnClose, "btnClose");
            this.btnClose.Name = "btnClose";
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            manager.ApplyResources(this.labelControl10, "labelControl10");
            this.labelControl10.Name = "labelControl10";
            manager.ApplyResources(this.txtOib, "txtOib");
            this.txtOib.Name = "txtOib";
            this.txtOib.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl11, "labelControl11");
            this.labelControl11.Name = "labelControl11";
            manager.ApplyResources(this.txtUSustPdv, "txtUSustPdv");
            this.txtUSustPdv.Name = "txtUSustPdv";
            this.txtUSustPdv.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl12, "labelControl12");
            this.labelControl12.Name = "labelControl12";
            manager.ApplyResources(this.txtDatVrijeme, "txtDatVrijeme");
            this.txtDatVrijeme.Name = "txtDatVrijeme";
            this.txtDatVrijeme.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl13, "labelControl13");
            this.labelControl13.Name = "labelControl13";
            manager.ApplyResources(this.txtOznSlijed, "txtOznSlijed");
            this.txtOznSlijed.Name = "txtOznSlijed";
            this.txtOznSlijed.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl15, "labelControl15");
            this.labelControl15.Name = "labelControl15";
            manager.ApplyResources(this.txtBrOznRac, "txtBrOznRac");
            this.txtBrOznRac.Name = "txtBrOznRac";
            this.txtBrOznRac.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl16, "labelControl16");
            this.labelControl16.Name = "labelControl16";
            manager.ApplyResources(this.txtOznPosPr, "txtOznPosPr");
            this.txtOznPosPr.Name = "txtOznPosPr";
            this.txtOznPosPr.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl17, "labelControl17");
            this.labelControl17.Name = "labelControl17";
            manager.ApplyResources(this.txtOznNapUr, "txtOznNapUr");
            this.txtOznNapUr.Name = "txtOznNapUr";
            this.txtOznNapUr.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl18, "labelControl18");
            this.labelControl18.Name = "labelControl18";
            manager.ApplyResources(this.txtStopa, "txtStopa");
            this.txtStopa.Name = "txtStopa";
            this.txtStopa.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl19, "labelControl19");
            this.labelControl19.Name = "labelControl19";
            manager.ApplyResources(this.txtOsnovica, "txtOsnovica");
            this.txtOsnovica.Name = "txtOsnovica";
            this.txtOsnovica.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl20, "labelControl20");
            this.labelControl20.Name = "labelControl20";
            manager.ApplyResources(this.txtIznos, "txtIznos");
            this.txtIznos.Name = "txtIznos";
            this.txtIznos.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl21, "labelControl21");
            this.labelControl21.Name = "labelControl21";
            manager.ApplyResources(this.txtIznosUkupno, "txtIznosUkupno");
            this.txtIznosUkupno.Name = "txtIznosUkupno";
            this.txtIznosUkupno.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl22, "labelControl22");
            this.labelControl22.Name = "labelControl22";
            manager.ApplyResources(this.txtNacinPlac, "txtNacinPlac");
            this.txtNacinPlac.Name = "txtNacinPlac";
            this.txtNacinPlac.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl23, "labelControl23");
            this.labelControl23.Name = "labelControl23";
            manager.ApplyResources(this.txtOibOper, "txtOibOper");
            this.txtOibOper.Name = "txtOibOper";
            this.txtOibOper.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl24, "labelControl24");
            this.labelControl24.Name = "labelControl24";
            manager.ApplyResources(this.txtZastKod, "txtZastKod");
            this.txtZastKod.Name = "txtZastKod";
            this.txtZastKod.Properties.ReadOnly = true;
            manager.ApplyResources(this.labelControl25, "labelControl25");
            this.labelControl25.Name = "labelControl25";
            manager.ApplyResources(this.txtNakDost, "txtNakDost");
            this.txtNakDost.Name = "txtNakDost";
            this.txtNakDost.Properties.ReadOnly = true;
            manager.ApplyResources(this, "$this");
            base.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            base.Controls.Add(this.btnClose);
            base.Controls.Add(this.txtNakDost);
            base.Controls.Add(this.txtOibOper);
            base.Controls.Add(this.labelControl25);
            base.Controls.Add(this.txtIznosUkupno);
            base.Controls.Add(this.labelControl23);
            base.Controls.Add(this.txtZastKod);
            base.Controls.Add(this.labelControl21);
            base.Controls.Add(this.txtNacinPlac);
            base.Controls.Add(this.labelControl24);
            base.Controls.Add(this.labelControl22);
            base.Controls.Add(this.txtIznos);
            base.Controls.Add(this.labelControl20);
            base.Controls.Add(this.txtOsnovica);
            base.Controls.Add(this.txtStopa);
            base.Controls.Add(this.txtOznPosPr);
            base.Controls.Add(this.labelControl19);
            base.Controls.Add(this.labelControl18);
            base.Controls.Add(this.labelControl16);
            base.Controls.Add(this.txtDatVrijeme);
            base.Controls.Add(this.txtOznNapUr);
            base.Controls.Add(this.txtBrOznRac);
            base.Controls.Add(this.labelControl17);
            base.Controls.Add(this.labelControl12);
            base.Controls.Add(this.labelControl15);
            base.Controls.Add(this.txtOznSlijed);
            base.Controls.Add(this.labelControl13);
            base.Controls.Add(this.txtUSustPdv);
            base.Controls.Add(this.labelControl11);
            base.Controls.Add(this.txtOib);
            base.Controls.Add(this.labelControl10);
            base.Controls.Add(this.txtDatumVrijeme);
            base.Controls.Add(this.labelControl2);
            base.Controls.Add(this.txtIdPoruke);
            base.Controls.Add(this.labelControl1);
            base.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            base.KeyPreview = true;
            base.MaximizeBox = false;
            base.Name = "frmViewRacunZahtjev";
            this.Load += new System.EventHandler(this.frmViewRacunZahtjev_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmViewRacunZahtjev_KeyDown);
            this.txtIdPoruke.Properties.EndInit();
            this.txtDatumVrijeme.Properties.EndInit();
            this.txtOib.Properties.EndInit();
            this.txtUSustPdv.Properties.EndInit();
            this.txtDatVrijeme.Properties.EndInit();
            this.txtOznSlijed.Properties.EndInit();
            this.txtBrOznRac.Properties.EndInit();
            this.txtOznPosPr.Properties.EndInit();
            this.txtOznNapUr.Properties.EndInit();
            this.txtStopa.Properties.EndInit();
            this.txtOsnovica.Properties.EndInit();
            this.txtIznos.Properties.EndInit();
            this.txtIznosUkupno.Properties.EndInit();
            this.txtNacinPlac.Properties.EndInit();
            this.txtOibOper.Properties.EndInit();
            this.txtZastKod.Properties.EndInit();
            this.txtNakDost.Properties.EndInit();
            base.ResumeLayout(false);
            base.PerformLayout();
        }
    }
}
