<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmCertifikati
    Inherits System.Windows.Forms.Form

#Region " Windows Form Designer generated code "

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    Private mainMenu1 As System.Windows.Forms.MainMenu
	Friend WithEvents lvCert As System.Windows.Forms.ListView
	Friend WithEvents chNaziv As System.Windows.Forms.ColumnHeader
	Friend WithEvents chExpDate As System.Windows.Forms.ColumnHeader
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Me.mainMenu1 = New System.Windows.Forms.MainMenu()
		Me.lvCert = New System.Windows.Forms.ListView()
		Me.chNaziv = New System.Windows.Forms.ColumnHeader()
		Me.chExpDate = New System.Windows.Forms.ColumnHeader()
		Me.SuspendLayout()
		'
		'lvCert
		'
		Me.lvCert.Activation = System.Windows.Forms.ItemActivation.OneClick
		Me.lvCert.Columns.Add(Me.chNaziv)
		Me.lvCert.Columns.Add(Me.chExpDate)
		Me.lvCert.FullRowSelect = True
		Me.lvCert.HeaderStyle = System.Windows.Forms.ColumnHeaderStyle.Nonclickable
		Me.lvCert.Location = New System.Drawing.Point(3, 16)
		Me.lvCert.Name = "lvCert"
		Me.lvCert.Size = New System.Drawing.Size(232, 231)
		Me.lvCert.TabIndex = 90
		Me.lvCert.View = System.Windows.Forms.View.Details
		'
		'chNaziv
		'
		Me.chNaziv.Text = "Certifikat"
		Me.chNaziv.Width = 217
		'
		'chExpDate
		'
		Me.chExpDate.Text = "Exp Date"
		Me.chExpDate.Width = 60
		'
		'frmCertifikati
		'
		Me.AutoScaleDimensions = New System.Drawing.SizeF(96.0!, 96.0!)
		Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Dpi
		Me.AutoScroll = True
		Me.ClientSize = New System.Drawing.Size(240, 268)
		Me.Controls.Add(Me.lvCert)
		Me.Menu = Me.mainMenu1
		Me.Name = "frmCertifikati"
		Me.Text = "frmCertifikati"
		Me.ResumeLayout(False)

	End Sub

#End Region

End Class
