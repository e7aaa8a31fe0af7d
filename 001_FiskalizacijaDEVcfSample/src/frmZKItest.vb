' A Windows Forms test screen that imports a PFX certificate from the application folder into a
' certificate store, removes it, and computes the ZKI protective code in two ways, so both results
' can be compared with a fixed value computed by a desktop application. Every handler passes the
' certificate name text box to the helper functions. The ZKI button is enabled only after a store
' check or import succeeds. The ZKI test runs only when the OIB read from the certificate equals
' the OIB typed in.
Imports FiskalizacijaDEVcf.FiskalizacijaDEVcf
Imports FiskalizacijaDEVcf.FiskalizacijaDEVcf.CertAPI


Public Class frmZKItest

    Public Shared Sub Main()
        Application.Run(My.Forms.frmZKItest)
    End Sub

    ''' <summary>
    ''' On load, the ZKI button is enabled from the store check. The status text is set only when
    ''' the certificate is found, and its colour is left unchanged.
    ''' </summary>
    Private Sub frmZKItest_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles MyBase.Load
        'provjera da li je certifikat već instaliran
        btnZKI.Enabled = PomocneFunkcije.CheckIfExistPFXCertificate(txtCertName.Text)

        If btnZKI.Enabled = True Then
            lblCertStatus.Text = "Certifikat postoji u store-u"

        End If
    End Sub

    'TEST ZKI
    Private Sub btnZKI_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnZKI.Click

        Dim sOIB As String = PopratneFunkcije.Potpisivanje.DohvatiOIBizCertifikata(txtCertName.Text)
        'da li OIB sa certifikata odgovara i unešenom

        If sOIB.Equals(txtOIB.Text) = True Then
            Dim sPodaci As String

            '1. funkcija
            lblDesktopZKI.Text = "eb6a27359f1fa5d41d6adaad722c7da6"
            lblDesktopZKI.Text = lblDesktopZKI.Text & "         OVO JE ZKI IZ IZRAČUNAN POMOĆU DESKTOP APLIKACIJE RADI PROVJERE"
            ' This overload takes the fields separately: OIB, the fixed timestamp, the numbers
            ' "1", "1" and "1", and the amount "125.00".
            lblZKI1.Text = PopratneFunkcije.Razno.ZastitniKodIzracun(txtCertName.Text, txtOIB.Text, "19.11.2012 20:46:10".Replace("T", " "), "1", "1", "1", "125.00")

            '2. funkcija
            sPodaci = txtOIB.Text & "19.11.2012 20:46:10".Replace("T", " ") & "111125.00"
            ' This overload takes the same fields as ASCII bytes, joined without separators. For
            ' example, "1"+"1"+"1"+"125.00" gives "111125.00", so both labels should show the same
            ' code if the two overloads agree.
            lblZKI2.Text = PopratneFunkcije.Razno.ZastitniKodIzracun(txtCertName.Text, System.Text.Encoding.ASCII.GetBytes(sPodaci))
        Else
            MessageBox.Show("OIB iz certifikata nije jednak OIB-u", "????", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)
        End If

    End Sub

    Public Shared Function AppFolder() As String
        Return System.IO.Path.GetDirectoryName( _
          New Uri(System.Reflection.Assembly.GetExecutingAssembly.GetName.CodeBase).LocalPath)
    End Function

    'imporat certifikata u store
    Private Sub btnImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles btnImport.Click
        'testni certifikat
        'prvo provjeriti da li je već importirano

        If PomocneFunkcije.CheckIfExistPFXCertificate(txtCertName.Text) = True Then
            lblCertStatus.Text = "Certifikat već učitan u store"
            lblCertStatus.BackColor = System.Drawing.Color.GreenYellow
        Else

            ' The certificate file must sit next to the executable as <name>.pfx. For example, the
            ' name "test" needs AppFolder\test.pfx.
            If System.IO.File.Exists(AppFolder() & "\" & txtCertName.Text & ".pfx") = True Then

                ' The password text box is passed to the import. A failed import disables the ZKI
                ' test.
                If PomocneFunkcije.ImportPFXCertificate(AppFolder() & "\" & txtCertName.Text & ".pfx", txtZaporka.Text) = True Then
                    lblCertStatus.Text = "Certifikat učitan u store"
                    lblCertStatus.BackColor = System.Drawing.Color.GreenYellow
                    'enable gumba za ZKI test
                    btnZKI.Enabled = True
                Else
                    lblCertStatus.Text = "Certifikat nije učitan u store"
                    lblCertStatus.BackColor = System.Drawing.Color.Red
                    btnZKI.Enabled = False
                End If

            Else
                MessageBox.Show(AppFolder() & "\" & txtCertName.Text & ".pfx", "CERT FILE NE POSTOJI", MessageBoxButtons.OK, MessageBoxIcon.Information, MessageBoxDefaultButton.Button1)

            End If
        End If

    End Sub
    'remove certifikata iz store-a
    Private Sub btnRemove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRemove.Click

        ' Removal is tried only when the certificate is found. If removal fails, the ZKI button
        ' state is left unchanged.
        If PomocneFunkcije.CheckIfExistPFXCertificate(txtCertName.Text) = True Then
            If PomocneFunkcije.RemovePFXCertificate(txtCertName.Text) = True Then
                lblCertStatus.Text = "Certifikat maknut u store-a"
                lblCertStatus.BackColor = System.Drawing.Color.GreenYellow
                btnZKI.Enabled = False
            Else
                lblCertStatus.Text = "Certifikat nije maknut iz store-a"
                lblCertStatus.BackColor = System.Drawing.Color.Red
            End If
        Else
            lblCertStatus.Text = "Certifikat ne postoji u store-u"
            lblCertStatus.BackColor = System.Drawing.Color.Red
            btnZKI.Enabled = False
        End If

    End Sub

    Private Sub btnCertifikati_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCertifikati.Click

        Dim frm As New frmCertifikati

        ' ShowDialog blocks until the dialog closes, and the form is then closed and disposed
        ' here.
        frm.ShowDialog()
        frm.Close()
        frm.Dispose()

    End Sub

End Class
