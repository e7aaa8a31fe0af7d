namespace Valvitor.FiskalizacijaDEV.Explorer {
    partial class frmViewRacunZahtjevWithSignature {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing) {
            if (disposing && (components != null)) {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        private void InitializeComponent() {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmViewRacunZahtjevWithSignature));
            this.labelControl1 = new DevExpress.XtraEditors.LabelControl();
            this.txtIdPoruke = new DevExpress.XtraEditors.TextEdit();
            this.labelControl2 = new DevExpress.XtraEditors.LabelControl();
            this.txtDatumVrijeme = new DevExpress.XtraEditors.TextEdit();
            this.labelControl3 = new DevExpress.XtraEditors.LabelControl();
            this.txtId = new DevExpress.XtraEditors.TextEdit();
            this.labelControl4 = new DevExpress.XtraEditors.LabelControl();
            this.txtURI = new DevExpress.XtraEditors.TextEdit();
            this.labelControl5 = new DevExpress.XtraEditors.LabelControl();
            this.txtDigestValue = new DevExpress.XtraEditors.TextEdit();
            this.labelControl6 = new DevExpress.XtraEditors.LabelControl();
            this.txtSignatureValue = new DevExpress.XtraEditors.TextEdit();
            this.labelControl7 = new DevExpress.XtraEditors.LabelControl();
            this.txtX509IssuerName = new DevExpress.XtraEditors.TextEdit();
            this.labelControl8 = new DevExpress.XtraEditors.LabelControl();
            this.txtX509SerialNumber = new DevExpress.XtraEditors.TextEdit();
            this.labelControl9 = new DevExpress.XtraEditors.LabelControl();
            this.txtX509Certificate = new DevExpress.XtraEditors.TextEdit();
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
            ((System.ComponentModel.ISupportInitialize)(this.txtIdPoruke.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatumVrijeme.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtId.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtURI.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDigestValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSignatureValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509IssuerName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509SerialNumber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509Certificate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOib.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUSustPdv.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatVrijeme.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOznSlijed.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBrOznRac.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOznPosPr.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOznNapUr.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtStopa.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOsnovica.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtIznos.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtIznosUkupno.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNacinPlac.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOibOper.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtZastKod.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNakDost.Properties)).BeginInit();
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
            // labelControl3
            // 
            resources.ApplyResources(this.labelControl3, "labelControl3");
            this.labelControl3.Name = "labelControl3";
            // 
            // txtId
            // 
            resources.ApplyResources(this.txtId, "txtId");
            this.txtId.Name = "txtId";
            this.txtId.Properties.ReadOnly = true;
            // 
            // labelControl4
            // 
            resources.ApplyResources(this.labelControl4, "labelControl4");
            this.labelControl4.Name = "labelControl4";
            // 
            // txtURI
            // 
            resources.ApplyResources(this.txtURI, "txtURI");
            this.txtURI.Name = "txtURI";
            this.txtURI.Properties.ReadOnly = true;
            // 
            // labelControl5
            // 
            resources.ApplyResources(this.labelControl5, "labelControl5");
            this.labelControl5.Name = "labelControl5";
            // 
            // txtDigestValue
            // 
            resources.ApplyResources(this.txtDigestValue, "txtDigestValue");
            this.txtDigestValue.Name = "txtDigestValue";
            this.txtDigestValue.Properties.ReadOnly = true;
            // 
            // labelControl6
            // 
            resources.ApplyResources(this.labelControl6, "labelControl6");
            this.labelControl6.Name = "labelControl6";
            // 
            // txtSignatureValue
            // 
            resources.ApplyResources(this.txtSignatureValue, "txtSignatureValue");
            this.txtSignatureValue.Name = "txtSignatureValue";
            this.txtSignatureValue.Properties.ReadOnly = true;
            // 
            // labelControl7
            // 
            resources.ApplyResources(this.labelControl7, "labelControl7");
            this.labelControl7.Name = "labelControl7";
            // 
            // txtX509IssuerName
            // 
            resources.ApplyResources(this.txtX509IssuerName, "txtX509IssuerName");
            this.txtX509IssuerName.Name = "txtX509IssuerName";
            this.txtX509IssuerName.Properties.ReadOnly = true;
            // 
            // labelControl8
            // 
            resources.ApplyResources(this.labelControl8, "labelControl8");
            this.labelControl8.Name = "labelControl8";
            // 
            // txtX509SerialNumber
            // 
            resources.ApplyResources(this.txtX509SerialNumber, "txtX509SerialNumber");
            this.txtX509SerialNumber.Name = "txtX509SerialNumber";
            this.txtX509SerialNumber.Properties.ReadOnly = true;
            // 
            // labelControl9
            // 
            resources.ApplyResources(this.labelControl9, "labelControl9");
            this.labelControl9.Name = "labelControl9";
            // 
            // txtX509Certificate
            // 
            resources.ApplyResources(this.txtX509Certificate, "txtX509Certificate");
            this.txtX509Certificate.Name = "txtX509Certificate";
            this.txtX509Certificate.Properties.ReadOnly = true;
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
            // txtUSustPdv
            // 
            resources.ApplyResources(this.txtUSustPdv, "txtUSustPdv");
            this.txtUSustPdv.Name = "txtUSustPdv";
            this.txtUSustPdv.Properties.ReadOnly = true;
            // 
            // labelControl12
            // 
            resources.ApplyResources(this.labelControl12, "labelControl12");
            this.labelControl12.Name = "labelControl12";
            // 
            // txtDatVrijeme
            // 
            resources.ApplyResources(this.txtDatVrijeme, "txtDatVrijeme");
            this.txtDatVrijeme.Name = "txtDatVrijeme";
            this.txtDatVrijeme.Properties.ReadOnly = true;
            // 
            // labelControl13
            // 
            resources.ApplyResources(this.labelControl13, "labelControl13");
            this.labelControl13.Name = "labelControl13";
            // 
            // txtOznSlijed
            // 
            resources.ApplyResources(this.txtOznSlijed, "txtOznSlijed");
            this.txtOznSlijed.Name = "txtOznSlijed";
            this.txtOznSlijed.Properties.ReadOnly = true;
            // 
            // labelControl15
            // 
            resources.ApplyResources(this.labelControl15, "labelControl15");
            this.labelControl15.Name = "labelControl15";
            // 
            // txtBrOznRac
            // 
            resources.ApplyResources(this.txtBrOznRac, "txtBrOznRac");
            this.txtBrOznRac.Name = "txtBrOznRac";
            this.txtBrOznRac.Properties.ReadOnly = true;
            // 
            // labelControl16
            // 
            resources.ApplyResources(this.labelControl16, "labelControl16");
            this.labelControl16.Name = "labelControl16";
            // 
            // txtOznPosPr
            // 
            resources.ApplyResources(this.txtOznPosPr, "txtOznPosPr");
            this.txtOznPosPr.Name = "txtOznPosPr";
            this.txtOznPosPr.Properties.ReadOnly = true;
            // 
            // labelControl17
            // 
            resources.ApplyResources(this.labelControl17, "labelControl17");
            this.labelControl17.Name = "labelControl17";
            // 
            // txtOznNapUr
            // 
            resources.ApplyResources(this.txtOznNapUr, "txtOznNapUr");
            this.txtOznNapUr.Name = "txtOznNapUr";
            this.txtOznNapUr.Properties.ReadOnly = true;
            // 
            // labelControl18
            // 
            resources.ApplyResources(this.labelControl18, "labelControl18");
            this.labelControl18.Name = "labelControl18";
            // 
            // txtStopa
            // 
            resources.ApplyResources(this.txtStopa, "txtStopa");
            this.txtStopa.Name = "txtStopa";
            this.txtStopa.Properties.ReadOnly = true;
            // 
            // labelControl19
            // 
            resources.ApplyResources(this.labelControl19, "labelControl19");
            this.labelControl19.Name = "labelControl19";
            // 
            // txtOsnovica
            // 
            resources.ApplyResources(this.txtOsnovica, "txtOsnovica");
            this.txtOsnovica.Name = "txtOsnovica";
            this.txtOsnovica.Properties.ReadOnly = true;
            // 
            // labelControl20
            // 
            resources.ApplyResources(this.labelControl20, "labelControl20");
            this.labelControl20.Name = "labelControl20";
            // 
            // txtIznos
            // 
            resources.ApplyResources(this.txtIznos, "txtIznos");
            this.txtIznos.Name = "txtIznos";
            this.txtIznos.Properties.ReadOnly = true;
            // 
            // labelControl21
            // 
            resources.ApplyResources(this.labelControl21, "labelControl21");
            this.labelControl21.Name = "labelControl21";
            // 
            // txtIznosUkupno
            // 
            resources.ApplyResources(this.txtIznosUkupno, "txtIznosUkupno");
            this.txtIznosUkupno.Name = "txtIznosUkupno";
            this.txtIznosUkupno.Properties.ReadOnly = true;
            // 
            // labelControl22
            // 
            resources.ApplyResources(this.labelControl22, "labelControl22");
            this.labelControl22.Name = "labelControl22";
            // 
            // txtNacinPlac
            // 
            resources.ApplyResources(this.txtNacinPlac, "txtNacinPlac");
            this.txtNacinPlac.Name = "txtNacinPlac";
            this.txtNacinPlac.Properties.ReadOnly = true;
            // 
            // labelControl23
            // 
            resources.ApplyResources(this.labelControl23, "labelControl23");
            this.labelControl23.Name = "labelControl23";
            // 
            // txtOibOper
            // 
            resources.ApplyResources(this.txtOibOper, "txtOibOper");
            this.txtOibOper.Name = "txtOibOper";
            this.txtOibOper.Properties.ReadOnly = true;
            // 
            // labelControl24
            // 
            resources.ApplyResources(this.labelControl24, "labelControl24");
            this.labelControl24.Name = "labelControl24";
            // 
            // txtZastKod
            // 
            resources.ApplyResources(this.txtZastKod, "txtZastKod");
            this.txtZastKod.Name = "txtZastKod";
            this.txtZastKod.Properties.ReadOnly = true;
            // 
            // labelControl25
            // 
            resources.ApplyResources(this.labelControl25, "labelControl25");
            this.labelControl25.Name = "labelControl25";
            // 
            // txtNakDost
            // 
            resources.ApplyResources(this.txtNakDost, "txtNakDost");
            this.txtNakDost.Name = "txtNakDost";
            this.txtNakDost.Properties.ReadOnly = true;
            // 
            // frmViewRacunZahtjevWithSignature
            // 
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
            this.Controls.Add(this.txtNakDost);
            this.Controls.Add(this.txtOibOper);
            this.Controls.Add(this.labelControl25);
            this.Controls.Add(this.txtIznosUkupno);
            this.Controls.Add(this.labelControl23);
            this.Controls.Add(this.txtURI);
            this.Controls.Add(this.txtZastKod);
            this.Controls.Add(this.labelControl21);
            this.Controls.Add(this.txtNacinPlac);
            this.Controls.Add(this.labelControl24);
            this.Controls.Add(this.labelControl4);
            this.Controls.Add(this.labelControl22);
            this.Controls.Add(this.txtIznos);
            this.Controls.Add(this.labelControl20);
            this.Controls.Add(this.txtId);
            this.Controls.Add(this.labelControl3);
            this.Controls.Add(this.txtOsnovica);
            this.Controls.Add(this.txtStopa);
            this.Controls.Add(this.txtOznPosPr);
            this.Controls.Add(this.labelControl19);
            this.Controls.Add(this.labelControl18);
            this.Controls.Add(this.labelControl16);
            this.Controls.Add(this.txtDatVrijeme);
            this.Controls.Add(this.txtOznNapUr);
            this.Controls.Add(this.txtBrOznRac);
            this.Controls.Add(this.labelControl17);
            this.Controls.Add(this.labelControl12);
            this.Controls.Add(this.labelControl15);
            this.Controls.Add(this.txtOznSlijed);
            this.Controls.Add(this.labelControl13);
            this.Controls.Add(this.txtUSustPdv);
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
            this.Name = "frmViewRacunZahtjevWithSignature";
            this.Load += new System.EventHandler(this.frmViewRacunZahtjevWithSignature_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmViewRacunZahtjevWithSignature_KeyDown);
            ((System.ComponentModel.ISupportInitialize)(this.txtIdPoruke.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatumVrijeme.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtId.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtURI.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDigestValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSignatureValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509IssuerName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509SerialNumber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509Certificate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOib.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtUSustPdv.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatVrijeme.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOznSlijed.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtBrOznRac.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOznPosPr.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOznNapUr.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtStopa.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOsnovica.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtIznos.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtIznosUkupno.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNacinPlac.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOibOper.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtZastKod.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNakDost.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        private DevExpress.XtraEditors.LabelControl labelControl1;
        private DevExpress.XtraEditors.TextEdit txtIdPoruke;
        private DevExpress.XtraEditors.LabelControl labelControl2;
        private DevExpress.XtraEditors.TextEdit txtDatumVrijeme;
        private DevExpress.XtraEditors.LabelControl labelControl3;
        private DevExpress.XtraEditors.TextEdit txtId;
        private DevExpress.XtraEditors.LabelControl labelControl4;
        private DevExpress.XtraEditors.TextEdit txtURI;
        private DevExpress.XtraEditors.LabelControl labelControl5;
        private DevExpress.XtraEditors.TextEdit txtDigestValue;
        private DevExpress.XtraEditors.LabelControl labelControl6;
        private DevExpress.XtraEditors.TextEdit txtSignatureValue;
        private DevExpress.XtraEditors.LabelControl labelControl7;
        private DevExpress.XtraEditors.TextEdit txtX509IssuerName;
        private DevExpress.XtraEditors.LabelControl labelControl8;
        private DevExpress.XtraEditors.TextEdit txtX509SerialNumber;
        private DevExpress.XtraEditors.LabelControl labelControl9;
        private DevExpress.XtraEditors.TextEdit txtX509Certificate;
        private DevExpress.XtraEditors.SimpleButton btnClose;
        private DevExpress.XtraEditors.LabelControl labelControl10;
        private DevExpress.XtraEditors.TextEdit txtOib;
        private DevExpress.XtraEditors.LabelControl labelControl11;
        private DevExpress.XtraEditors.TextEdit txtUSustPdv;
        private DevExpress.XtraEditors.LabelControl labelControl12;
        private DevExpress.XtraEditors.TextEdit txtDatVrijeme;
        private DevExpress.XtraEditors.LabelControl labelControl13;
        private DevExpress.XtraEditors.TextEdit txtOznSlijed;
        private DevExpress.XtraEditors.LabelControl labelControl15;
        private DevExpress.XtraEditors.TextEdit txtBrOznRac;
        private DevExpress.XtraEditors.LabelControl labelControl16;
        private DevExpress.XtraEditors.TextEdit txtOznPosPr;
        private DevExpress.XtraEditors.LabelControl labelControl17;
        private DevExpress.XtraEditors.TextEdit txtOznNapUr;
        private DevExpress.XtraEditors.LabelControl labelControl18;
        private DevExpress.XtraEditors.TextEdit txtStopa;
        private DevExpress.XtraEditors.LabelControl labelControl19;
        private DevExpress.XtraEditors.TextEdit txtOsnovica;
        private DevExpress.XtraEditors.LabelControl labelControl20;
        private DevExpress.XtraEditors.TextEdit txtIznos;
        private DevExpress.XtraEditors.LabelControl labelControl21;
        private DevExpress.XtraEditors.TextEdit txtIznosUkupno;
        private DevExpress.XtraEditors.LabelControl labelControl22;
        private DevExpress.XtraEditors.TextEdit txtNacinPlac;
        private DevExpress.XtraEditors.LabelControl labelControl23;
        private DevExpress.XtraEditors.TextEdit txtOibOper;
        private DevExpress.XtraEditors.LabelControl labelControl24;
        private DevExpress.XtraEditors.TextEdit txtZastKod;
        private DevExpress.XtraEditors.LabelControl labelControl25;
        private DevExpress.XtraEditors.TextEdit txtNakDost;
    }
}
