namespace Valvitor.FiskalizacijaDEV.Explorer
{
    partial class frmViewRacunOdgovor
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmViewRacunOdgovor));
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
            this.txtJir = new DevExpress.XtraEditors.TextEdit();
            ((System.ComponentModel.ISupportInitialize)(this.txtIdPoruke.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatumVrijeme.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtId.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtURI.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDigestValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSignatureValue.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509IssuerName.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509SerialNumber.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509Certificate.Properties)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtJir.Properties)).BeginInit();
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
            // txtJir
            // 
            resources.ApplyResources(this.txtJir, "txtJir");
            this.txtJir.Name = "txtJir";
            this.txtJir.Properties.ReadOnly = true;
            // 
            // frmViewRacunOdgovor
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
            this.Controls.Add(this.txtURI);
            this.Controls.Add(this.labelControl4);
            this.Controls.Add(this.txtId);
            this.Controls.Add(this.labelControl3);
            this.Controls.Add(this.txtJir);
            this.Controls.Add(this.labelControl10);
            this.Controls.Add(this.txtDatumVrijeme);
            this.Controls.Add(this.labelControl2);
            this.Controls.Add(this.txtIdPoruke);
            this.Controls.Add(this.labelControl1);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
            this.KeyPreview = true;
            this.MaximizeBox = false;
            this.Name = "frmViewRacunOdgovor";
            this.Load += new System.EventHandler(this.frmViewRacunOdgovor_Load);
            this.KeyDown += new System.Windows.Forms.KeyEventHandler(this.frmViewRacunOdgovor_KeyDown);
            ((System.ComponentModel.ISupportInitialize)(this.txtIdPoruke.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDatumVrijeme.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtId.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtURI.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtDigestValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSignatureValue.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509IssuerName.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509SerialNumber.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtX509Certificate.Properties)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtJir.Properties)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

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
        private DevExpress.XtraEditors.TextEdit txtJir;


    }
}
