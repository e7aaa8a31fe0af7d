<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmZKItest
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Private mainMenu1 As System.Windows.Forms.MainMenu

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.mainMenu1 = New System.Windows.Forms.MainMenu
        Me.btnZKI = New System.Windows.Forms.Button
        Me.lblZKI1 = New System.Windows.Forms.Label
        Me.lblDesktopZKI = New System.Windows.Forms.Label
        Me.lblZKI2 = New System.Windows.Forms.Label
        Me.btnImport = New System.Windows.Forms.Button
        Me.btnRemove = New System.Windows.Forms.Button
        Me.lblCertStatus = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtOIB = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtCertName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtZaporka = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.btnCertifikati = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'btnZKI
        '
        Me.btnZKI.Location = New System.Drawing.Point(6, 169)
        Me.btnZKI.Name = "btnZKI"
        Me.btnZKI.Size = New System.Drawing.Size(230, 20)
        Me.btnZKI.TabIndex = 0
        Me.btnZKI.Text = "Izračunaj ZKI"
        '
        'lblZKI1
        '
        Me.lblZKI1.Location = New System.Drawing.Point(2, 192)
        Me.lblZKI1.Name = "lblZKI1"
        Me.lblZKI1.Size = New System.Drawing.Size(233, 20)
        Me.lblZKI1.Text = "Verzija dobivanja ZKI 1"
        '
        'lblDesktopZKI
        '
        Me.lblDesktopZKI.Location = New System.Drawing.Point(3, 232)
        Me.lblDesktopZKI.Name = "lblDesktopZKI"
        Me.lblDesktopZKI.Size = New System.Drawing.Size(233, 57)
        Me.lblDesktopZKI.Text = "Unesi ZKI broj koji je izračunat u desktop aplikaciji radi usporedbe sa istim par" & _
            "ametrima i certifikatom"
        '
        'lblZKI2
        '
        Me.lblZKI2.Location = New System.Drawing.Point(2, 212)
        Me.lblZKI2.Name = "lblZKI2"
        Me.lblZKI2.Size = New System.Drawing.Size(233, 20)
        Me.lblZKI2.Text = "Verzija dobivanja ZKI 2"
        '
        'btnImport
        '
        Me.btnImport.Location = New System.Drawing.Point(4, 51)
        Me.btnImport.Name = "btnImport"
        Me.btnImport.Size = New System.Drawing.Size(230, 20)
        Me.btnImport.TabIndex = 5
        Me.btnImport.Text = "Uvezi Certifikat u store  iz file-a"
        '
        'btnRemove
        '
        Me.btnRemove.Location = New System.Drawing.Point(4, 77)
        Me.btnRemove.Name = "btnRemove"
        Me.btnRemove.Size = New System.Drawing.Size(230, 20)
        Me.btnRemove.TabIndex = 6
        Me.btnRemove.Text = "Makni Certifikat iz store-a"
        '
        'lblCertStatus
        '
        Me.lblCertStatus.Location = New System.Drawing.Point(5, 104)
        Me.lblCertStatus.Name = "lblCertStatus"
        Me.lblCertStatus.Size = New System.Drawing.Size(229, 20)
        Me.lblCertStatus.Text = "Certifikat ne postoji u store-u"
        '
        'Label2
        '
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label2.ForeColor = System.Drawing.Color.Red
        Me.Label2.Location = New System.Drawing.Point(4, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(229, 20)
        Me.Label2.Text = "TESTIRANO NA iPAQ 114 sa WM 6.1"
        '
        'txtOIB
        '
        Me.txtOIB.Location = New System.Drawing.Point(6, 145)
        Me.txtOIB.MaxLength = 11
        Me.txtOIB.Name = "txtOIB"
        Me.txtOIB.Size = New System.Drawing.Size(100, 21)
        Me.txtOIB.TabIndex = 12
        Me.txtOIB.Text = "Unesi OIB"
        '
        'Label3
        '
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label3.Location = New System.Drawing.Point(4, 133)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(102, 20)
        Me.Label3.Text = "OIB"
        '
        'txtCertName
        '
        Me.txtCertName.Location = New System.Drawing.Point(6, 28)
        Me.txtCertName.Name = "txtCertName"
        Me.txtCertName.Size = New System.Drawing.Size(100, 21)
        Me.txtCertName.TabIndex = 16
        Me.txtCertName.Text = "FISKAL 1"
        '
        'Label4
        '
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label4.Location = New System.Drawing.Point(4, 16)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(102, 20)
        Me.Label4.Text = "Cert"
        '
        'txtZaporka
        '
        Me.txtZaporka.Location = New System.Drawing.Point(133, 28)
        Me.txtZaporka.Name = "txtZaporka"
        Me.txtZaporka.Size = New System.Drawing.Size(100, 21)
        Me.txtZaporka.TabIndex = 25
        Me.txtZaporka.Text = "lozinka"
        '
        'Label7
        '
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 7.0!, System.Drawing.FontStyle.Regular)
        Me.Label7.Location = New System.Drawing.Point(131, 16)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(102, 10)
        Me.Label7.Text = "Zaporka"
        '
        'btnCertifikati
        '
        Me.btnCertifikati.Location = New System.Drawing.Point(97, 274)
        Me.btnCertifikati.Name = "btnCertifikati"
        Me.btnCertifikati.Size = New System.Drawing.Size(143, 20)
        Me.btnCertifikati.TabIndex = 34
        Me.btnCertifikati.Text = "Instalirani Certifikati"
        '
        'frmZKItest
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(240, 294)
        Me.Controls.Add(Me.btnCertifikati)
        Me.Controls.Add(Me.txtZaporka)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtCertName)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtOIB)
        Me.Controls.Add(Me.lblCertStatus)
        Me.Controls.Add(Me.btnRemove)
        Me.Controls.Add(Me.btnImport)
        Me.Controls.Add(Me.lblZKI2)
        Me.Controls.Add(Me.lblDesktopZKI)
        Me.Controls.Add(Me.lblZKI1)
        Me.Controls.Add(Me.btnZKI)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.MinimizeBox = False
        Me.Name = "frmZKItest"
        Me.Text = "ZKI test"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnZKI As System.Windows.Forms.Button
    Friend WithEvents lblZKI1 As System.Windows.Forms.Label
    Friend WithEvents lblDesktopZKI As System.Windows.Forms.Label
    Friend WithEvents lblZKI2 As System.Windows.Forms.Label
    Friend WithEvents btnImport As System.Windows.Forms.Button
    Friend WithEvents btnRemove As System.Windows.Forms.Button
    Friend WithEvents lblCertStatus As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtOIB As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtCertName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtZaporka As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents btnCertifikati As System.Windows.Forms.Button

End Class
