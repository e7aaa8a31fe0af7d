namespace Valvitor.FiskalizacijaDEV.Explorer
{
    partial class frmViewPoslovniProstorZahtjev
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary>
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmViewPoslovniProstorZahtjev));
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.txtIdPoruke = new DevExpress.XtraEditors.TextEdit();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.txtDatumVrijeme = new DevExpress.XtraEditors.TextEdit();
            this.btnClose = new DevExpress.XtraEditors.SimpleButton();
            this.labelControl10 = new DevExpress.XtraEditors.LabelControl();
            this.txtOib = new DevExpress.XtraEditors.TextEdit();
            this.labelControl11 = new DevExpress.XtraEditors.LabelControl();
            this.txtOznPoslProstora = new DevExpress.XtraEditors.TextEdit();
            this.labelControl12 = new DevExpress.XtraEditors.LabelControl();
            this.txtUlica = new DevExpress.XtraEditors.TextEdit();
            this.labelControl13 = new DevExpress.XtraEditors.LabelControl();
            this.txtKucniBroj = new DevExpress.XtraEditors.TextEdit();
            this.txtKucniBrojDodatak = new DevExpress.XtraEditors.TextEdit();
            this.labelControl14 = new DevExpress.XtraEditors.LabelControl();
            this.labelControl15 = new DevExpress.XtraEditors.LabelControl();
            this.txtBrojPoste = new DevExpress.XtraEditors.TextEdit();
            this.labelControl16 = new DevExpress.XtraEditors.LabelControl();
            this.txtNaselje = new DevExpress.XtraEditors.TextEdit();
            this.labelControl17 = new DevExpress.XtraEditors.LabelControl();
            this.txtOpcina = new DevExpress.XtraEditors.TextEdit();
            this.labelControl18 = new DevExpress.XtraEditors.LabelControl();
            this.txtRadnoVrijeme = new DevExpress.XtraEditors.TextEdit();
            this.labelControl19 = new DevExpress.XtraEditors.LabelControl();
            this.txtDatumPocetkaPrimjene = new DevExpress.XtraEditors.TextEdit();
            ((System.ComponentModel.ISupportInitialize)(this.txtIdPoruke.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatumVrijeme.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOib.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOznPoslProstora.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUlica.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKucniBroj.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKucniBrojDodatak.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBrojPoste.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNaselje.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOpcina.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRadnoVrijeme.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatumPocetkaPrimjene.Properties)).BeginInit();
            this.SuspendLayout();
            // 
            // labelControl1
            // 
            resources.ApplyResources(this.labelControl1, "labelControl1");
            this.labelControl1.Name = "labelControl1";
            // 
            // txtIdPoruke
            // 
            resources.ApplyResources(this.txtIdPoruke, "txtIdPoruke");
            this.txtIdPoruke.Name = "txtIdPoruke";
            this.txtIdPoruke.Properties.ReadOnly = true;
            // 
            // labelControl2
            // 
            resources.ApplyResources(this.labelControl2, "labelControl2");
            this.labelControl2.Name = "labelControl2";
            // 
            // txtDatumVrijeme
            // 
            resources.ApplyResources(this.txtDatumVrijeme, "txtDatumVrijeme");
            this.txtDatumVrijeme.Name = "txtDatumVrijeme";
            this.txtDatumVrijeme.Properties.ReadOnly = true;
            // 
            // btnClose
            // 
            resources.ApplyResources(this.btnClose, "btnClose");
            this.btnClose.Name = "btnClose";
            this.btnClose.Click += new System.EventHandler(this.btnClose_Click);
            // 
            // labelControl10
            // 
            resources.ApplyResources(this.labelControl10, "labelControl10");
            this.labelControl10.Name = "labelControl10";
            // 
            // txtOib
            // 
            resources.ApplyResources(this.txtOib, "txtOib");
            this.txtOib.Name = "txtOib";
            this.txtOib.Properties.ReadOnly = true;
            // 
            // labelControl11
            // 
            resources.ApplyResources(this.labelControl11, "labelControl11");
            this.labelControl11.Name = "labelControl11";
            // 
            // txtOznPoslProstora
            // 
            resources.ApplyResources(this.txtOznPoslProstora, "txtOznPoslProstora");
            this.txtOznPoslProstora.Name = "txtOznPoslProstora";
            this.txtOznPoslProstora.Properties.ReadOnly = true;
            // 
            // labelControl12
            // 
            resources.ApplyResources(this.labelControl12, "labelControl12");
            this.labelControl12.Name = "labelControl12";
            // 
            // txtUlica
            // 
            resources.ApplyResources(this.txtUlica, "txtUlica");
            this.txtUlica.Name = "txtUlica";
            this.txtUlica.Properties.ReadOnly = true;
            // 
            // labelControl13
            // 
            resources.ApplyResources(this.labelControl13, "labelControl13");
            this.labelControl13.Name = "labelControl13";
            // 
            // txtKucniBroj
            // 
            resources.ApplyResources(this.txtKucniBroj, "txtKucniBroj");
            this.txtKucniBroj.Name = "txtKucniBroj";
            this.txtKucniBroj.Properties.ReadOnly = true;
            // 
            // txtKucniBrojDodatak
            // 
            resources.ApplyResources(this.txtKucniBrojDodatak, "txtKucniBrojDodatak");
            this.txtKucniBrojDodatak.Name = "txtKucniBrojDodatak";
            this.txtKucniBrojDodatak.Properties.ReadOnly = true;
            // 
            // labelControl14
            // 
            resources.ApplyResources(this.labelControl14, "labelControl14");
            this.labelControl14.Name = "labelControl14";
            // 
            // labelControl15
            // 
            resources.ApplyResources(this.labelControl15, "labelControl15");
            this.labelControl15.Name = "labelControl15";
            // 
            // txtBrojPoste
            // 
            resources.ApplyResources(this.txtBrojPoste, "txtBrojPoste");
            this.txtBrojPoste.Name = "txtBrojPoste";
            this.txtBrojPoste.Properties.ReadOnly = true;
            // 
            // labelControl16
            // 
            resources.ApplyResources(this.labelControl16, "labelControl16");
            this.labelControl16.Name = "labelControl16";
            // 
            // txtNaselje
            // 
            resources.ApplyResources(this.txtNaselje, "txtNaselje");
            this.txtNaselje.Name = "txtNaselje";
            this.txtNaselje.Properties.ReadOnly = true;
            // 
            // labelControl17
            // 
            resources.ApplyResources(this.labelControl17, "labelControl17");
            this.labelControl17.Name = "labelControl17";
            // 
            // txtOpcina
            // 
            resources.ApplyResources(this.txtOpcina, "txtOpcina");
            this.txtOpcina.Name = "txtOpcina";
            this.txtOpcina.Properties.ReadOnly = true;
            // 
            // labelControl18
            // 
            resources.ApplyResources(this.labelControl18, "labelControl18");
            this.labelControl18.Name = "labelControl18";
            // 
            // txtRadnoVrijeme
            // 
            resources.ApplyResources(this.txtRadnoVrijeme, "txtRadnoVrijeme");
            this.txtRadnoVrijeme.Name = "txtRadnoVrijeme";
            this.txtRadnoVrijeme.Properties.ReadOnly = true;
            // 
            // labelControl19
            // 
            resources.ApplyResources(this.labelControl19, "labelControl19");
            this.labelControl19.Name = "labelControl19";
            // 
            // txtDatumPocetkaPrimjene
            // 
            resources.ApplyResources(this.txtDatumPocetkaPrimjene, "txtDatumPocetkaPrimjene");
            this.txtDatumPocetkaPrimjene.Name = "txtDatumPocetkaPrimjene";
            this.txtDatumPocetkaPrimjene.Properties.ReadOnly = true;
            // 
            // frmViewPoslovniProstorZahtjev
            // 
            resources.ApplyResources(this, "$this");
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.btnClose);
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
            this.Name = "frmViewPoslovniProstorZahtjev";
            this.Load += new System.EventHandler(this.frmViewPoslovniProstorZahtjev_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmViewPoslovniProstorZahtjev_KeyDown);
            ((System.ComponentModel.ISupportInitialize)(this.txtIdPoruke.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatumVrijeme.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOib.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOznPoslProstora.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUlica.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKucniBroj.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtKucniBrojDodatak.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBrojPoste.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNaselje.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOpcina.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtRadnoVrijeme.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatumPocetkaPrimjene.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.TextEdit txtIdPoruke;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.TextEdit txtDatumVrijeme;
        private DevExpress.XtraEditors.SimpleButton btnClose;
        private DevExpress.XtraEditors.LabelControl labelControl10;
        private DevExpress.XtraEditors.TextEdit txtOib;
        private DevExpress.XtraEditors.LabelControl labelControl11;
        private DevExpress.XtraEditors.TextEdit txtOznPoslProstora;
        private DevExpress.XtraEditors.LabelControl labelControl12;
        private DevExpress.XtraEditors.TextEdit txtUlica;
        private DevExpress.XtraEditors.LabelControl labelControl13;
        private DevExpress.XtraEditors.TextEdit txtKucniBroj;
        private DevExpress.XtraEditors.TextEdit txtKucniBrojDodatak;
        private DevExpress.XtraEditors.LabelControl labelControl14;
        private DevExpress.XtraEditors.LabelControl labelControl15;
        private DevExpress.XtraEditors.TextEdit txtBrojPoste;
        private DevExpress.XtraEditors.LabelControl labelControl16;
        private DevExpress.XtraEditors.TextEdit txtNaselje;
        private DevExpress.XtraEditors.LabelControl labelControl17;
        private DevExpress.XtraEditors.TextEdit txtOpcina;
        private DevExpress.XtraEditors.LabelControl labelControl18;
        private DevExpress.XtraEditors.TextEdit txtRadnoVrijeme;
        private DevExpress.XtraEditors.LabelControl labelControl19;
        private DevExpress.XtraEditors.TextEdit txtDatumPocetkaPrimjene;


    }
}
