namespace Valvitor.FiskalizacijaDEV.SysTray
{
    partial class ConfigurationForm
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
            this.btnSnimi = new System.Windows.Forms.Button();
            this.btnOdustani = new System.Windows.Forms.Button();
            this.lblOIB = new System.Windows.Forms.Label();
            this.txtOIB = new System.Windows.Forms.TextBox();
            this.cbUSustavuPDV = new System.Windows.Forms.CheckBox();
            this.txtOznPoslProstora = new System.Windows.Forms.TextBox();
            this.lblOznPoslProstora = new System.Windows.Forms.Label();
            this.txtOznNaplUredjaja = new System.Windows.Forms.TextBox();
            this.lblOznNaplUredj = new System.Windows.Forms.Label();
            this.rbP = new System.Windows.Forms.RadioButton();
            this.gbSlijednost = new System.Windows.Forms.GroupBox();
            this.rbN = new System.Windows.Forms.RadioButton();
            this.txtUlica = new System.Windows.Forms.TextBox();
            this.lblUlica = new System.Windows.Forms.Label();
            this.txtRadnoVrijeme = new System.Windows.Forms.TextBox();
            this.lblRadnoVrijeme = new System.Windows.Forms.Label();
            this.dtDatumPrimjene = new System.Windows.Forms.DateTimePicker();
            this.lblDatumPocetka = new System.Windows.Forms.Label();
            this.txtOznakaZatvaranja = new System.Windows.Forms.TextBox();
            this.lblOznakaZatvaranja = new System.Windows.Forms.Label();
            this.txtOIBProgramera = new System.Windows.Forms.TextBox();
            this.lblOIBProgramera = new System.Windows.Forms.Label();
            this.tabControl1 = new System.Windows.Forms.TabControl();
            this.tabPage1 = new System.Windows.Forms.TabPage();
            this.lblVrijeme = new System.Windows.Forms.Label();
            this.lblOpćina = new System.Windows.Forms.Label();
            this.txtOpcina = new System.Windows.Forms.TextBox();
            this.lblNaselje = new System.Windows.Forms.Label();
            this.txtNaselje = new System.Windows.Forms.TextBox();
            this.lblBrojPoste = new System.Windows.Forms.Label();
            this.txtBrojPoste = new System.Windows.Forms.TextBox();
            this.lblDodatakKucBroj = new System.Windows.Forms.Label();
            this.txtDodatakKucBroj = new System.Windows.Forms.TextBox();
            this.lblKucniBroj = new System.Windows.Forms.Label();
            this.txtKucniBroj = new System.Windows.Forms.TextBox();
            this.btnPosalji = new System.Windows.Forms.Button();
            this.tabPage2 = new System.Windows.Forms.TabPage();
            this.btnResponseFile = new System.Windows.Forms.Button();
            this.btnRequestFile = new System.Windows.Forms.Button();
            this.txtUrl = new System.Windows.Forms.TextBox();
            this.lblUrl = new System.Windows.Forms.Label();
            this.txtResponseFile = new System.Windows.Forms.TextBox();
            this.lblResponseFile = new System.Windows.Forms.Label();
            this.txtRequestFile = new System.Windows.Forms.TextBox();
            this.lblRequestFile = new System.Windows.Forms.Label();
            this.txtCertificateSubject = new System.Windows.Forms.TextBox();
            this.lblCertificateSubject = new System.Windows.Forms.Label();
            this.gbSlijednost.SuspendLayout();
            this.tabControl1.SuspendLayout();
            this.tabPage1.SuspendLayout();
            this.tabPage2.SuspendLayout();
            this.SuspendLayout();
            // 
            // btnSnimi
            // 
            this.btnSnimi.Location = new System.Drawing.Point(146, 646);
            this.btnSnimi.Name = "btnSnimi";
            this.btnSnimi.Size = new System.Drawing.Size(114, 35);
            this.btnSnimi.TabIndex = 2;
            this.btnSnimi.Text = "Snimi";
            this.btnSnimi.UseVisualStyleBackColor = true;
            this.btnSnimi.Click += new System.EventHandler(this.btnSnimi_Click);
            // 
            // btnOdustani
            // 
            this.btnOdustani.Location = new System.Drawing.Point(362, 646);
            this.btnOdustani.Name = "btnOdustani";
            this.btnOdustani.Size = new System.Drawing.Size(104, 36);
            this.btnOdustani.TabIndex = 0;
            this.btnOdustani.Text = "Odustani";
            this.btnOdustani.UseVisualStyleBackColor = true;
            this.btnOdustani.Click += new System.EventHandler(this.btnOdustani_Click);
            // 
            // lblOIB
            // 
            this.lblOIB.AutoSize = true;
            this.lblOIB.Location = new System.Drawing.Point(174, 26);
            this.lblOIB.Name = "lblOIB";
            this.lblOIB.Size = new System.Drawing.Size(35, 17);
            this.lblOIB.TabIndex = 0;
            this.lblOIB.Text = "OIB:";
            // 
            // txtOIB
            // 
            this.txtOIB.Location = new System.Drawing.Point(215, 26);
            this.txtOIB.MaxLength = 11;
            this.txtOIB.Name = "txtOIB";
            this.txtOIB.Size = new System.Drawing.Size(182, 22);
            this.txtOIB.TabIndex = 1;
            // 
            // cbUSustavuPDV
            // 
            this.cbUSustavuPDV.AutoSize = true;
            this.cbUSustavuPDV.Checked = true;
            this.cbUSustavuPDV.CheckState = System.Windows.Forms.CheckState.Checked;
            this.cbUSustavuPDV.Location = new System.Drawing.Point(215, 54);
            this.cbUSustavuPDV.Name = "cbUSustavuPDV";
            this.cbUSustavuPDV.Size = new System.Drawing.Size(131, 21);
            this.cbUSustavuPDV.TabIndex = 3;
            this.cbUSustavuPDV.Text = "U SustavuPDVa";
            this.cbUSustavuPDV.UseVisualStyleBackColor = true;
            // 
            // txtOznPoslProstora
            // 
            this.txtOznPoslProstora.Location = new System.Drawing.Point(215, 81);
            this.txtOznPoslProstora.MaxLength = 20;
            this.txtOznPoslProstora.Name = "txtOznPoslProstora";
            this.txtOznPoslProstora.Size = new System.Drawing.Size(182, 22);
            this.txtOznPoslProstora.TabIndex = 4;
            // 
            // lblOznPoslProstora
            // 
            this.lblOznPoslProstora.AutoSize = true;
            this.lblOznPoslProstora.Location = new System.Drawing.Point(22, 81);
            this.lblOznPoslProstora.Name = "lblOznPoslProstora";
            this.lblOznPoslProstora.Size = new System.Drawing.Size(187, 17);
            this.lblOznPoslProstora.TabIndex = 2;
            this.lblOznPoslProstora.Text = "Oznaka poslovnog prostora:";
            // 
            // txtOznNaplUredjaja
            // 
            this.txtOznNaplUredjaja.Location = new System.Drawing.Point(215, 111);
            this.txtOznNaplUredjaja.MaxLength = 20;
            this.txtOznNaplUredjaja.Name = "txtOznNaplUredjaja";
            this.txtOznNaplUredjaja.Size = new System.Drawing.Size(182, 22);
            this.txtOznNaplUredjaja.TabIndex = 6;
            // 
            // lblOznNaplUredj
            // 
            this.lblOznNaplUredj.AutoSize = true;
            this.lblOznNaplUredj.Location = new System.Drawing.Point(29, 111);
            this.lblOznNaplUredj.Name = "lblOznNaplUredj";
            this.lblOznNaplUredj.Size = new System.Drawing.Size(180, 17);
            this.lblOznNaplUredj.TabIndex = 5;
            this.lblOznNaplUredj.Text = "Oznaka naplatnog uređaja:";
            // 
            // rbP
            // 
            this.rbP.AutoSize = true;
            this.rbP.Location = new System.Drawing.Point(6, 21);
            this.rbP.Name = "rbP";
            this.rbP.Size = new System.Drawing.Size(209, 21);
            this.rbP.TabIndex = 0;
            this.rbP.TabStop = true;
            this.rbP.Text = "na nivou poslovnog prostora";
            this.rbP.UseVisualStyleBackColor = true;
            // 
            // gbSlijednost
            // 
            this.gbSlijednost.Controls.Add(this.rbN);
            this.gbSlijednost.Controls.Add(this.rbP);
            this.gbSlijednost.Location = new System.Drawing.Point(215, 148);
            this.gbSlijednost.Name = "gbSlijednost";
            this.gbSlijednost.Size = new System.Drawing.Size(222, 82);
            this.gbSlijednost.TabIndex = 7;
            this.gbSlijednost.TabStop = false;
            this.gbSlijednost.Text = "Oznaka slijednosti:";
            // 
            // rbN
            // 
            this.rbN.AutoSize = true;
            this.rbN.Location = new System.Drawing.Point(6, 48);
            this.rbN.Name = "rbN";
            this.rbN.Size = new System.Drawing.Size(202, 21);
            this.rbN.TabIndex = 1;
            this.rbN.TabStop = true;
            this.rbN.Text = "na nivou naplatnog uređaja";
            this.rbN.UseVisualStyleBackColor = true;
            // 
            // txtUlica
            // 
            this.txtUlica.Location = new System.Drawing.Point(215, 240);
            this.txtUlica.MaxLength = 100;
            this.txtUlica.Name = "txtUlica";
            this.txtUlica.Size = new System.Drawing.Size(322, 22);
            this.txtUlica.TabIndex = 9;
            // 
            // lblUlica
            // 
            this.lblUlica.AutoSize = true;
            this.lblUlica.Location = new System.Drawing.Point(162, 240);
            this.lblUlica.Name = "lblUlica";
            this.lblUlica.Size = new System.Drawing.Size(43, 17);
            this.lblUlica.TabIndex = 8;
            this.lblUlica.Text = "Ulica:";
            // 
            // txtRadnoVrijeme
            // 
            this.txtRadnoVrijeme.Location = new System.Drawing.Point(215, 416);
            this.txtRadnoVrijeme.MaxLength = 1000;
            this.txtRadnoVrijeme.Name = "txtRadnoVrijeme";
            this.txtRadnoVrijeme.Size = new System.Drawing.Size(322, 22);
            this.txtRadnoVrijeme.TabIndex = 21;
            // 
            // lblRadnoVrijeme
            // 
            this.lblRadnoVrijeme.AutoSize = true;
            this.lblRadnoVrijeme.Location = new System.Drawing.Point(102, 416);
            this.lblRadnoVrijeme.Name = "lblRadnoVrijeme";
            this.lblRadnoVrijeme.Size = new System.Drawing.Size(103, 17);
            this.lblRadnoVrijeme.TabIndex = 20;
            this.lblRadnoVrijeme.Text = "Radno vrijeme:";
            // 
            // dtDatumPrimjene
            // 
            this.dtDatumPrimjene.Format = System.Windows.Forms.DateTimePickerFormat.Short;
            this.dtDatumPrimjene.Location = new System.Drawing.Point(215, 445);
            this.dtDatumPrimjene.Margin = new System.Windows.Forms.Padding(4);
            this.dtDatumPrimjene.Name = "dtDatumPrimjene";
            this.dtDatumPrimjene.Size = new System.Drawing.Size(132, 22);
            this.dtDatumPrimjene.TabIndex = 23;
            this.dtDatumPrimjene.Value = new System.DateTime(2013, 1, 1, 0, 0, 0, 0);
            // 
            // lblDatumPocetka
            // 
            this.lblDatumPocetka.AutoSize = true;
            this.lblDatumPocetka.Location = new System.Drawing.Point(40, 445);
            this.lblDatumPocetka.Margin = new System.Windows.Forms.Padding(4, 0, 4, 0);
            this.lblDatumPocetka.Name = "lblDatumPocetka";
            this.lblDatumPocetka.Size = new System.Drawing.Size(165, 17);
            this.lblDatumPocetka.TabIndex = 22;
            this.lblDatumPocetka.Text = "Datum početka primjene:";
            // 
            // txtOznakaZatvaranja
            // 
            this.txtOznakaZatvaranja.Location = new System.Drawing.Point(215, 474);
            this.txtOznakaZatvaranja.MaxLength = 1;
            this.txtOznakaZatvaranja.Name = "txtOznakaZatvaranja";
            this.txtOznakaZatvaranja.Size = new System.Drawing.Size(28, 22);
            this.txtOznakaZatvaranja.TabIndex = 25;
            // 
            // lblOznakaZatvaranja
            // 
            this.lblOznakaZatvaranja.AutoSize = true;
            this.lblOznakaZatvaranja.Location = new System.Drawing.Point(74, 474);
            this.lblOznakaZatvaranja.Name = "lblOznakaZatvaranja";
            this.lblOznakaZatvaranja.Size = new System.Drawing.Size(131, 17);
            this.lblOznakaZatvaranja.TabIndex = 24;
            this.lblOznakaZatvaranja.Text = "Oznaka zatvaranja:";
            // 
            // txtOIBProgramera
            // 
            this.txtOIBProgramera.Location = new System.Drawing.Point(215, 502);
            this.txtOIBProgramera.MaxLength = 11;
            this.txtOIBProgramera.Name = "txtOIBProgramera";
            this.txtOIBProgramera.Size = new System.Drawing.Size(182, 22);
            this.txtOIBProgramera.TabIndex = 27;
            // 
            // lblOIBProgramera
            // 
            this.lblOIBProgramera.AutoSize = true;
            this.lblOIBProgramera.Location = new System.Drawing.Point(92, 502);
            this.lblOIBProgramera.Name = "lblOIBProgramera";
            this.lblOIBProgramera.Size = new System.Drawing.Size(113, 17);
            this.lblOIBProgramera.TabIndex = 26;
            this.lblOIBProgramera.Text = "OIB programera:";
            // 
            // tabControl1
            // 
            this.tabControl1.Controls.Add(this.tabPage1);
            this.tabControl1.Controls.Add(this.tabPage2);
            this.tabControl1.Location = new System.Drawing.Point(12, 12);
            this.tabControl1.Name = "tabControl1";
            this.tabControl1.SelectedIndex = 0;
            this.tabControl1.Size = new System.Drawing.Size(573, 607);
            this.tabControl1.TabIndex = 1;
            // 
            // tabPage1
            // 
            this.tabPage1.Controls.Add(this.lblVrijeme);
            this.tabPage1.Controls.Add(this.lblOpćina);
            this.tabPage1.Controls.Add(this.txtOpcina);
            this.tabPage1.Controls.Add(this.lblNaselje);
            this.tabPage1.Controls.Add(this.txtNaselje);
            this.tabPage1.Controls.Add(this.lblBrojPoste);
            this.tabPage1.Controls.Add(this.txtBrojPoste);
            this.tabPage1.Controls.Add(this.lblDodatakKucBroj);
            this.tabPage1.Controls.Add(this.txtDodatakKucBroj);
            this.tabPage1.Controls.Add(this.lblKucniBroj);
            this.tabPage1.Controls.Add(this.txtKucniBroj);
            this.tabPage1.Controls.Add(this.btnPosalji);
            this.tabPage1.Controls.Add(this.txtOIB);
            this.tabPage1.Controls.Add(this.txtOIBProgramera);
            this.tabPage1.Controls.Add(this.lblOIB);
            this.tabPage1.Controls.Add(this.lblOIBProgramera);
            this.tabPage1.Controls.Add(this.cbUSustavuPDV);
            this.tabPage1.Controls.Add(this.txtOznakaZatvaranja);
            this.tabPage1.Controls.Add(this.lblOznPoslProstora);
            this.tabPage1.Controls.Add(this.lblOznakaZatvaranja);
            this.tabPage1.Controls.Add(this.txtOznPoslProstora);
            this.tabPage1.Controls.Add(this.dtDatumPrimjene);
            this.tabPage1.Controls.Add(this.lblOznNaplUredj);
            this.tabPage1.Controls.Add(this.lblDatumPocetka);
            this.tabPage1.Controls.Add(this.txtOznNaplUredjaja);
            this.tabPage1.Controls.Add(this.txtRadnoVrijeme);
            this.tabPage1.Controls.Add(this.gbSlijednost);
            this.tabPage1.Controls.Add(this.lblRadnoVrijeme);
            this.tabPage1.Controls.Add(this.lblUlica);
            this.tabPage1.Controls.Add(this.txtUlica);
            this.tabPage1.Location = new System.Drawing.Point(4, 25);
            this.tabPage1.Name = "tabPage1";
            this.tabPage1.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage1.Size = new System.Drawing.Size(565, 578);
            this.tabPage1.TabIndex = 0;
            this.tabPage1.Text = "Podaci o poslovnom prostoru";
            this.tabPage1.UseVisualStyleBackColor = true;
            // 
            // lblVrijeme
            // 
            this.lblVrijeme.AutoSize = true;
            this.lblVrijeme.Location = new System.Drawing.Point(403, 507);
            this.lblVrijeme.Name = "lblVrijeme";
            this.lblVrijeme.Size = new System.Drawing.Size(13, 17);
            this.lblVrijeme.TabIndex = 29;
            this.lblVrijeme.Text = "˙";
            // 
            // lblOpćina
            // 
            this.lblOpćina.AutoSize = true;
            this.lblOpćina.Location = new System.Drawing.Point(152, 381);
            this.lblOpćina.Name = "lblOpćina";
            this.lblOpćina.Size = new System.Drawing.Size(57, 17);
            this.lblOpćina.TabIndex = 18;
            this.lblOpćina.Text = "Općina:";
            // 
            // txtOpcina
            // 
            this.txtOpcina.Location = new System.Drawing.Point(215, 381);
            this.txtOpcina.MaxLength = 35;
            this.txtOpcina.Name = "txtOpcina";
            this.txtOpcina.Size = new System.Drawing.Size(182, 22);
            this.txtOpcina.TabIndex = 19;
            // 
            // lblNaselje
            // 
            this.lblNaselje.AutoSize = true;
            this.lblNaselje.Location = new System.Drawing.Point(150, 353);
            this.lblNaselje.Name = "lblNaselje";
            this.lblNaselje.Size = new System.Drawing.Size(59, 17);
            this.lblNaselje.TabIndex = 16;
            this.lblNaselje.Text = "Naselje:";
            // 
            // txtNaselje
            // 
            this.txtNaselje.Location = new System.Drawing.Point(215, 353);
            this.txtNaselje.MaxLength = 35;
            this.txtNaselje.Name = "txtNaselje";
            this.txtNaselje.Size = new System.Drawing.Size(182, 22);
            this.txtNaselje.TabIndex = 17;
            // 
            // lblBrojPoste
            // 
            this.lblBrojPoste.AutoSize = true;
            this.lblBrojPoste.Location = new System.Drawing.Point(133, 325);
            this.lblBrojPoste.Name = "lblBrojPoste";
            this.lblBrojPoste.Size = new System.Drawing.Size(76, 17);
            this.lblBrojPoste.TabIndex = 14;
            this.lblBrojPoste.Text = "Broj pošte:";
            // 
            // txtBrojPoste
            // 
            this.txtBrojPoste.Location = new System.Drawing.Point(215, 325);
            this.txtBrojPoste.MaxLength = 12;
            this.txtBrojPoste.Name = "txtBrojPoste";
            this.txtBrojPoste.Size = new System.Drawing.Size(79, 22);
            this.txtBrojPoste.TabIndex = 15;
            // 
            // lblDodatakKucBroj
            // 
            this.lblDodatakKucBroj.AutoSize = true;
            this.lblDodatakKucBroj.Location = new System.Drawing.Point(55, 297);
            this.lblDodatakKucBroj.Name = "lblDodatakKucBroj";
            this.lblDodatakKucBroj.Size = new System.Drawing.Size(154, 17);
            this.lblDodatakKucBroj.TabIndex = 12;
            this.lblDodatakKucBroj.Text = "Dodatak kućnom broju:";
            // 
            // txtDodatakKucBroj
            // 
            this.txtDodatakKucBroj.Location = new System.Drawing.Point(215, 297);
            this.txtDodatakKucBroj.MaxLength = 4;
            this.txtDodatakKucBroj.Name = "txtDodatakKucBroj";
            this.txtDodatakKucBroj.Size = new System.Drawing.Size(79, 22);
            this.txtDodatakKucBroj.TabIndex = 13;
            // 
            // lblKucniBroj
            // 
            this.lblKucniBroj.AutoSize = true;
            this.lblKucniBroj.Location = new System.Drawing.Point(134, 269);
            this.lblKucniBroj.Name = "lblKucniBroj";
            this.lblKucniBroj.Size = new System.Drawing.Size(75, 17);
            this.lblKucniBroj.TabIndex = 10;
            this.lblKucniBroj.Text = "Kućni broj:";
            // 
            // txtKucniBroj
            // 
            this.txtKucniBroj.Location = new System.Drawing.Point(215, 269);
            this.txtKucniBroj.MaxLength = 4;
            this.txtKucniBroj.Name = "txtKucniBroj";
            this.txtKucniBroj.Size = new System.Drawing.Size(79, 22);
            this.txtKucniBroj.TabIndex = 11;
            // 
            // btnPosalji
            // 
            this.btnPosalji.Location = new System.Drawing.Point(441, 532);
            this.btnPosalji.Name = "btnPosalji";
            this.btnPosalji.Size = new System.Drawing.Size(96, 29);
            this.btnPosalji.TabIndex = 28;
            this.btnPosalji.Text = "Pošalji";
            this.btnPosalji.UseVisualStyleBackColor = true;
            this.btnPosalji.Click += new System.EventHandler(this.btnPosalji_Click);
            // 
            // tabPage2
            // 
            this.tabPage2.Controls.Add(this.btnResponseFile);
            this.tabPage2.Controls.Add(this.btnRequestFile);
            this.tabPage2.Controls.Add(this.txtUrl);
            this.tabPage2.Controls.Add(this.lblUrl);
            this.tabPage2.Controls.Add(this.txtResponseFile);
            this.tabPage2.Controls.Add(this.lblResponseFile);
            this.tabPage2.Controls.Add(this.txtRequestFile);
            this.tabPage2.Controls.Add(this.lblRequestFile);
            this.tabPage2.Controls.Add(this.txtCertificateSubject);
            this.tabPage2.Controls.Add(this.lblCertificateSubject);
            this.tabPage2.Location = new System.Drawing.Point(4, 25);
            this.tabPage2.Name = "tabPage2";
            this.tabPage2.Padding = new System.Windows.Forms.Padding(3);
            this.tabPage2.Size = new System.Drawing.Size(565, 578);
            this.tabPage2.TabIndex = 1;
            this.tabPage2.Text = "Sistem";
            this.tabPage2.UseVisualStyleBackColor = true;
            // 
            // btnResponseFile
            // 
            this.btnResponseFile.Location = new System.Drawing.Point(528, 146);
            this.btnResponseFile.Name = "btnResponseFile";
            this.btnResponseFile.Size = new System.Drawing.Size(31, 22);
            this.btnResponseFile.TabIndex = 11;
            this.btnResponseFile.Text = "...";
            this.btnResponseFile.UseVisualStyleBackColor = true;
            this.btnResponseFile.Click += new System.EventHandler(this.btnResponseFile_Click);
            // 
            // btnRequestFile
            // 
            this.btnRequestFile.Location = new System.Drawing.Point(528, 106);
            this.btnRequestFile.Name = "btnRequestFile";
            this.btnRequestFile.Size = new System.Drawing.Size(31, 22);
            this.btnRequestFile.TabIndex = 10;
            this.btnRequestFile.Text = "...";
            this.btnRequestFile.UseVisualStyleBackColor = true;
            this.btnRequestFile.Click += new System.EventHandler(this.btnRequestFile_Click);
            // 
            // txtUrl
            // 
            this.txtUrl.Location = new System.Drawing.Point(155, 75);
            this.txtUrl.MaxLength = 255;
            this.txtUrl.Name = "txtUrl";
            this.txtUrl.Size = new System.Drawing.Size(367, 22);
            this.txtUrl.TabIndex = 3;
            // 
            // lblUrl
            // 
            this.lblUrl.AutoSize = true;
            this.lblUrl.Location = new System.Drawing.Point(109, 75);
            this.lblUrl.Name = "lblUrl";
            this.lblUrl.Size = new System.Drawing.Size(40, 17);
            this.lblUrl.TabIndex = 2;
            this.lblUrl.Text = "URL:";
            // 
            // txtResponseFile
            // 
            this.txtResponseFile.Location = new System.Drawing.Point(155, 146);
            this.txtResponseFile.MaxLength = 255;
            this.txtResponseFile.Name = "txtResponseFile";
            this.txtResponseFile.Size = new System.Drawing.Size(367, 22);
            this.txtResponseFile.TabIndex = 7;
            // 
            // lblResponseFile
            // 
            this.lblResponseFile.AutoSize = true;
            this.lblResponseFile.Location = new System.Drawing.Point(51, 146);
            this.lblResponseFile.Name = "lblResponseFile";
            this.lblResponseFile.Size = new System.Drawing.Size(98, 17);
            this.lblResponseFile.TabIndex = 6;
            this.lblResponseFile.Text = "Response file:";
            // 
            // txtRequestFile
            // 
            this.txtRequestFile.Location = new System.Drawing.Point(155, 109);
            this.txtRequestFile.MaxLength = 255;
            this.txtRequestFile.Name = "txtRequestFile";
            this.txtRequestFile.Size = new System.Drawing.Size(367, 22);
            this.txtRequestFile.TabIndex = 5;
            // 
            // lblRequestFile
            // 
            this.lblRequestFile.AutoSize = true;
            this.lblRequestFile.Location = new System.Drawing.Point(62, 109);
            this.lblRequestFile.Name = "lblRequestFile";
            this.lblRequestFile.Size = new System.Drawing.Size(87, 17);
            this.lblRequestFile.TabIndex = 4;
            this.lblRequestFile.Text = "Request file:";
            // 
            // txtCertificateSubject
            // 
            this.txtCertificateSubject.Location = new System.Drawing.Point(155, 38);
            this.txtCertificateSubject.MaxLength = 255;
            this.txtCertificateSubject.Name = "txtCertificateSubject";
            this.txtCertificateSubject.Size = new System.Drawing.Size(240, 22);
            this.txtCertificateSubject.TabIndex = 1;
            // 
            // lblCertificateSubject
            // 
            this.lblCertificateSubject.AutoSize = true;
            this.lblCertificateSubject.Location = new System.Drawing.Point(25, 38);
            this.lblCertificateSubject.Name = "lblCertificateSubject";
            this.lblCertificateSubject.Size = new System.Drawing.Size(124, 17);
            this.lblCertificateSubject.TabIndex = 0;
            this.lblCertificateSubject.Text = "Certificate subject:";
            // 
            // ConfigurationForm
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(8F, 16F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(595, 704);
            this.Controls.Add(this.tabControl1);
            this.Controls.Add(this.btnOdustani);
            this.Controls.Add(this.btnSnimi);
            this.Name = "ConfigurationForm";
            this.Text = "Namještanja";
            this.Load += new System.EventHandler(this.ConfigurationForm_Load);
            this.gbSlijednost.ResumeLayout(false);
            this.gbSlijednost.PerformLayout();
            this.tabControl1.ResumeLayout(false);
            this.tabPage1.ResumeLayout(false);
            this.tabPage1.PerformLayout();
            this.tabPage2.ResumeLayout(false);
            this.tabPage2.PerformLayout();
            this.ResumeLayout(false);

        }

        #endregion

        private System.Windows.Forms.Button btnSnimi;
        private System.Windows.Forms.Button btnOdustani;
        private System.Windows.Forms.Label lblOIB;
        private System.Windows.Forms.TextBox txtOIB;
        private System.Windows.Forms.CheckBox cbUSustavuPDV;
        private System.Windows.Forms.TextBox txtOznPoslProstora;
        private System.Windows.Forms.Label lblOznPoslProstora;
        private System.Windows.Forms.TextBox txtOznNaplUredjaja;
        private System.Windows.Forms.Label lblOznNaplUredj;
        private System.Windows.Forms.RadioButton rbP;
        private System.Windows.Forms.GroupBox gbSlijednost;
        private System.Windows.Forms.RadioButton rbN;
        private System.Windows.Forms.TextBox txtUlica;
        private System.Windows.Forms.Label lblUlica;
        private System.Windows.Forms.TextBox txtRadnoVrijeme;
        private System.Windows.Forms.Label lblRadnoVrijeme;
        private System.Windows.Forms.DateTimePicker dtDatumPrimjene;
        private System.Windows.Forms.Label lblDatumPocetka;
        private System.Windows.Forms.TextBox txtOznakaZatvaranja;
        private System.Windows.Forms.Label lblOznakaZatvaranja;
        private System.Windows.Forms.TextBox txtOIBProgramera;
        private System.Windows.Forms.Label lblOIBProgramera;
        private System.Windows.Forms.TabControl tabControl1;
        private System.Windows.Forms.TabPage tabPage1;
        private System.Windows.Forms.Button btnPosalji;
        private System.Windows.Forms.TabPage tabPage2;
        private System.Windows.Forms.Label lblKucniBroj;
        private System.Windows.Forms.TextBox txtKucniBroj;
        private System.Windows.Forms.Label lblDodatakKucBroj;
        private System.Windows.Forms.TextBox txtDodatakKucBroj;
        private System.Windows.Forms.Label lblBrojPoste;
        private System.Windows.Forms.TextBox txtBrojPoste;
        private System.Windows.Forms.Label lblOpćina;
        private System.Windows.Forms.TextBox txtOpcina;
        private System.Windows.Forms.Label lblNaselje;
        private System.Windows.Forms.TextBox txtNaselje;
        private System.Windows.Forms.Label lblVrijeme;
        private System.Windows.Forms.TextBox txtCertificateSubject;
        private System.Windows.Forms.Label lblCertificateSubject;
        private System.Windows.Forms.TextBox txtRequestFile;
        private System.Windows.Forms.Label lblRequestFile;
        private System.Windows.Forms.TextBox txtUrl;
        private System.Windows.Forms.Label lblUrl;
        private System.Windows.Forms.TextBox txtResponseFile;
        private System.Windows.Forms.Label lblResponseFile;
        private System.Windows.Forms.Button btnRequestFile;
        private System.Windows.Forms.Button btnResponseFile;
    }
}
