Imports FiskalizacijaDEVcf

Public Class frmCertifikati

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

	Private Sub frmCertifikati_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		Dim slc As FiskalizacijaDEVcf.CertPodaci.SpisakCertifikata = FiskalizacijaDEVcf.PopratneFunkcije.Potpisivanje.ListaCertifikataUstoru()
		Me.lvCert.BeginUpdate()
		Me.lvCert.Items.Clear()
		Dim cp As FiskalizacijaDEVcf.CertPodaci.CertPodaci
		Dim lvi As ListViewItem
		For Each cp In slc
			' Entries follow column order: name, then expiry date.
			lvi = New ListViewItem(New String() {cp.CertName, cp.CertExpireDate.ToShortDateString})
			' Tag keeps the certificate record with its row, so a selection maps back to it.
			lvi.Tag = cp
			Me.lvCert.Items.Add(lvi)
		Next
		Me.lvCert.EndUpdate()
	End Sub
End Class
