Imports System.Diagnostics
Imports System.IO
Imports System.Reflection
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
Imports FiskalizacijaDEVcf.FiskalizacijaDEVcf.CertAPI
Imports FiskalizacijaDEVcf.FiskalizacijaDEVcf.PopratneFunkcije
Imports FiskalizacijaDEVcf.Sample
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The ZKI test program (001) on library 003 and the crypt32 stand-in, with certificates made by
''' openssl in a temp folder that is also the user's certificate store (XDG_CONFIG_HOME).
''' </summary>
Public Class ZkiTests
    Implements IDisposable

    ''' <summary>
    ''' The ZKI input begins with this OIB followed by this date text, e.g. "12345678901" then
    ''' "19.11.2012 20:46:10", with no separator between them.
    ''' </summary>
    Const OIB = "12345678901", Datum = "19.11.2012 20:46:10"
    ''' <summary>
    ''' The process id in the folder name keeps the keys and files of separate test runs apart.
    ''' </summary>
    Shared ReadOnly Tmp As String = Path.Combine(Path.GetTempPath(), "zkitest" & Process.GetCurrentProcess().Id)
    ''' <summary>
    ''' This folder sits under the XDG_CONFIG_HOME set below, so removing it empties the certificate
    ''' store the tests use.
    ''' </summary>
    Shared ReadOnly Store As String = Path.Combine(Tmp, ".mono")
    ''' <summary>
    ''' The import button and its missing-file message work from the folder that holds the form's
    ''' assembly, so tests copy files there.
    ''' </summary>
    Shared ReadOnly Prog As String = Path.GetDirectoryName(GetType(frmZKItest).Assembly.Location)

    Shared Sub New()
        ' Before the first store access, so the machine's own store is never touched.
        Environment.SetEnvironmentVariable("XDG_CONFIG_HOME", Tmp)
        ' Removes the whole temporary folder, including keys, PEM and PFX files, when the test
        ' domain unloads.
        AddHandler AppDomain.CurrentDomain.DomainUnload, Sub() Directory.Delete(Tmp, True)
        ' The validity lengths differ, so the certificates show different expiry dates in the list
        ' test.
        MakePfx("FISKAL 1", 365)
        MakePfx("FISKAL 2", 400)
        ' This organisation has no "HR" plus OIB suffix.
        MakePfx("FISKAL 3", 30, "FIRMA D.O.O.")
        ' This organisation contains a comma, to check that the subject parsing keeps it inside
        ' the company name.
        MakePfx("FISKAL 4", 30, "FIRMA, D.O.O. HR" & OIB)
        ' A file that is not PKCS#12, so import must fail on it.
        File.WriteAllText(Path.Combine(Tmp, "nije.pfx"), "not PKCS#12")
    End Sub

    Public Sub New()
        ' xUnit builds a new instance for each test, so every test starts with an empty store
        ' while keeping the shared certificate files.
        If Directory.Exists(Store) Then Directory.Delete(Store, True)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' The open forms are copied to a list first, because closing a form changes
        ' Application.OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            f.Close()
        Next
    End Sub

    Shared Sub Ssl(ParamArray args() As String)
        ' Each argument is quoted so names with spaces such as "FISKAL 1" stay one argument, and
        ' relative file names resolve in Tmp.
        Dim psi As New ProcessStartInfo("openssl", String.Join(" ", args.Select(Function(a) """" & a & """"))) With {.UseShellExecute = False, .WorkingDirectory = Tmp, .RedirectStandardError = True}
        Using p = Process.Start(psi)
            ' Standard error is read to the end before waiting, so a full pipe cannot block
            ' openssl while the test waits for it to exit.
            Dim err = p.StandardError.ReadToEnd()
            p.WaitForExit()
            ' A nonzero exit fails the test, with openssl's error text as the message.
            Assert.True(p.ExitCode = 0, err)
        End Using
    End Sub

    ''' <summary>
    ''' By default the organisation ends in "HR" plus the OIB, which PodaciCertifikata splits into
    ''' Firma "FIRMA D.O.O. " and the OIB.
    ''' </summary>
    Shared Sub MakePfx(cn As String, days As Integer, Optional org As String = "FIRMA D.O.O. HR" & OIB)
        Directory.CreateDirectory(Tmp)
        ' Makes a self-signed RSA 2048 certificate; -nodes leaves the .key file unencrypted so
        ' OpensslZki can sign with it later.
        Ssl("req", "-x509", "-newkey", "rsa:2048", "-nodes", "-keyout", cn & ".key", "-out", cn & ".pem", "-days", days.ToString(),
            "-subj", "/C=HR/O=" & org & "/L=ZAGREB/CN=" & cn)
        ' Packs the certificate and key into a password-protected PFX that uses SHA1/3DES
        ' encryption and a SHA1 MAC.
        Ssl("pkcs12", "-export", "-in", cn & ".pem", "-inkey", cn & ".key", "-out", cn & ".pfx", "-passout", "pass:lozinka",
            "-certpbe", "PBE-SHA1-3DES", "-keypbe", "PBE-SHA1-3DES", "-macalg", "sha1")
    End Sub

    Shared Function Pfx(cn As String) As String
        Return Path.Combine(Tmp, cn & ".pfx")
    End Function

    ' MD5-hex of openssl's RSA-SHA1 signature of text with cn's key.
    Shared Function OpensslZki(cn As String, text As String) As String
        ' The same data and signature files are reused on every call, which works because tests in
        ' this assembly run one at a time.
        File.WriteAllText(Path.Combine(Tmp, "data.txt"), text)
        Ssl("dgst", "-sha1", "-sign", cn & ".key", "-out", "sig.bin", "data.txt")
        ' A 16-byte MD5 digest becomes 32 lowercase hex characters, the form
        ' ZkiBothWaysEqualsOpenssl checks.
        Dim h = MD5.Create().ComputeHash(File.ReadAllBytes(Path.Combine(Tmp, "sig.bin")))
        Return String.Concat(h.Select(Function(b) b.ToString("x2")))
    End Function

    Shared Function Shown() As frmZKItest
        Dim f As New frmZKItest()
        f.Show()
        Return f
    End Function

    Shared Function Ctl(Of T As Control)(f As Form, name As String) As T
        ' Searches child controls recursively and takes the first match; a wrong name throws
        ' instead of returning Nothing.
        Return DirectCast(f.Controls.Find(name, True)(0), T)
    End Function

    ' Clicks the button while a timer closes each modal window the click opens; gives back the
    ' title, message box text and list rows each showed.
    Shared Function Click(f As Form, button As String) As List(Of String)
        Dim seen As New List(Of String)
        ' A Windows Forms timer ticks on the UI thread, so it still fires while a modal window's
        ' message loop runs inside PerformClick.
        Dim t As New Timer With {.Interval = 100}
        AddHandler t.Tick, Sub()
                               For Each d In Application.OpenForms.Cast(Of Form).Where(Function(x) x.Modal).ToList()
                                   ' When a modal window has no private msgbox_text field, the
                                   ' message part of the entry stays empty.
                                   Dim msg = d.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
                                   ' Each list row must have at least two columns, because the
                                   ' second one is read.
                                   Dim rows = d.Controls.OfType(Of ListView).SelectMany(Function(lv) lv.Items.Cast(Of ListViewItem)) _
                                       .Select(Function(i) i.Text & " " & i.SubItems(1).Text)
                                   ' Entries look like "title|message|rows", e.g. "CERT FILE NE
                                   ' POSTOJI|" plus the path plus "|" when there is no list.
                                   seen.Add(d.Text & "|" & If(msg Is Nothing, "", msg.GetValue(d)) & "|" & String.Join(";", rows))
                                   d.Close()
                               Next
                           End Sub
        t.Start()
        Try
            Ctl(Of Button)(f, button).PerformClick()
        Finally
            ' Disposing the timer stops it, so it cannot close forms that later steps open.
            t.Dispose()
        End Try
        Return seen
    End Function

    <Fact>
    Public Sub StartShowsWhetherCertificateIsInStore()
        Dim f = Shown()
        Assert.Equal("Certifikat ne postoji u store-u", Ctl(Of Label)(f, "lblCertStatus").Text)
        Assert.False(Ctl(Of Button)(f, "btnZKI").Enabled)
        Assert.True(PomocneFunkcije.ImportPFXCertificate(Pfx("FISKAL 1"), "lozinka"))
        ' The second form is opened after the import, so its status reflects a store that now
        ' holds the certificate.
        f = Shown()
        Assert.Equal("Certifikat postoji u store-u", Ctl(Of Label)(f, "lblCertStatus").Text)
        Assert.True(Ctl(Of Button)(f, "btnZKI").Enabled)
    End Sub

    <Fact>
    Public Sub ImportFromProgramFolder()
        Dim beside = Path.Combine(Prog, "FISKAL 1.pfx")
        ' The import button loads a PFX from the program folder by the name in txtCertName, so the
        ' test file is placed there.
        File.Copy(Pfx("FISKAL 1"), beside, True)
        Try
            Dim f = Shown()
            Ctl(Of TextBox)(f, "txtZaporka").Text = "kriva"
            ' A wrong password opens no modal window; the only failure signal is the red status
            ' label.
            Assert.Empty(Click(f, "btnImport"))
            Assert.Equal("Certifikat nije učitan u store", Ctl(Of Label)(f, "lblCertStatus").Text)
            Assert.Equal(Drawing.Color.Red, Ctl(Of Label)(f, "lblCertStatus").BackColor)
            Ctl(Of TextBox)(f, "txtZaporka").Text = "lozinka"
            Assert.Empty(Click(f, "btnImport"))
            Assert.Equal("Certifikat učitan u store", Ctl(Of Label)(f, "lblCertStatus").Text)
            Assert.True(Ctl(Of Button)(f, "btnZKI").Enabled)
            ' Importing again while the certificate is already present gives a third, distinct
            ' status text.
            Assert.Empty(Click(f, "btnImport"))
            Assert.Equal("Certifikat već učitan u store", Ctl(Of Label)(f, "lblCertStatus").Text)
        Finally
            ' The copy is removed even on failure, so it does not leak into the shared program
            ' folder.
            File.Delete(beside)
        End Try
    End Sub

    <Fact>
    Public Sub MissingFileNamesItsPath()
        Dim f = Shown()
        Ctl(Of TextBox)(f, "txtCertName").Text = "NEMA"
        Dim seen = Click(f, "btnImport")
        ' The message text is the program folder joined to the typed name with ".pfx" and a
        ' backslash separator.
        Assert.Equal({"CERT FILE NE POSTOJI|" & Prog & "\NEMA.pfx|"}, seen)
    End Sub

    <Fact>
    Public Sub RemoveTakesCertificateOut()
        PomocneFunkcije.ImportPFXCertificate(Pfx("FISKAL 1"), "lozinka")
        Dim f = Shown()
        Assert.Empty(Click(f, "btnRemove"))
        Assert.Equal("Certifikat maknut u store-a", Ctl(Of Label)(f, "lblCertStatus").Text)
        Assert.False(Ctl(Of Button)(f, "btnZKI").Enabled)
        Assert.Equal(0, Potpisivanje.ListaCertifikataUstoru().Count)
        Assert.False(PomocneFunkcije.CheckIfExistPFXCertificate("FISKAL 1"))
    End Sub

    <Fact>
    Public Sub ZkiBothWaysEqualsOpenssl()
        PomocneFunkcije.ImportPFXCertificate(Pfx("FISKAL 1"), "lozinka")
        Dim f = Shown()
        Ctl(Of TextBox)(f, "txtOIB").Text = "11111111111"
        ' An OIB that differs from the certificate's shows a message and leaves the ZKI label at
        ' its initial text.
        Assert.Equal({"????|OIB iz certifikata nije jednak OIB-u|"}, Click(f, "btnZKI"))
        Assert.Equal("Verzija dobivanja ZKI 1", Ctl(Of Label)(f, "lblZKI1").Text)
        Ctl(Of TextBox)(f, "txtOIB").Text = OIB
        Assert.Empty(Click(f, "btnZKI"))
        ' The form's default fields give the input "12345678901" + "19.11.2012 20:46:10" +
        ' "111125.00".
        Dim zki = OpensslZki("FISKAL 1", OIB & Datum & "111125.00")
        Assert.Matches("^[0-9a-f]{32}$", zki)
        Assert.Equal(zki, Ctl(Of Label)(f, "lblZKI1").Text)
        ' Both labels must equal openssl's result, so the two ways of computing the ZKI agree.
        Assert.Equal(zki, Ctl(Of Label)(f, "lblZKI2").Text)
    End Sub

    <Fact>
    Public Sub ListShowsNameAndExpiryOfEach()
        PomocneFunkcije.ImportPFXCertificate(Pfx("FISKAL 1"), "lozinka")
        PomocneFunkcije.ImportPFXCertificate(Pfx("FISKAL 2"), "lozinka")
        ' An organisation without the HR prefix leaves out neither that certificate nor the rest.
        PomocneFunkcije.ImportPFXCertificate(Pfx("FISKAL 3"), "lozinka")
        ' Expiry is taken from the PEM's NotAfter in short-date form, matching the list text.
        Dim expiry = Function(cn As String) New X509Certificate2(Path.Combine(Tmp, cn & ".pem")).NotAfter.ToShortDateString()
        Dim seen = Click(Shown(), "btnCertifikati")
        Assert.Single(seen)
        ' The third part of the entry holds the rows; sorting them makes the check independent of
        ' store order.
        Assert.Equal({"FISKAL 1 " & expiry("FISKAL 1"), "FISKAL 2 " & expiry("FISKAL 2"), "FISKAL 3 " & expiry("FISKAL 3")}, seen(0).Split("|"c)(2).Split(";"c).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub PodaciCertifikataParsesSubjectAndIssuer()
        PomocneFunkcije.ImportPFXCertificate(Pfx("FISKAL 1"), "lozinka")
        ' The lower-case name still finds the certificate, so the lookup ignores case.
        Dim p = Potpisivanje.PodaciCertifikata("fiskal 1")
        Assert.Equal({"HR", "FIRMA D.O.O. ", OIB, "ZAGREB", "FISKAL 1", "HR", "FIRMA D.O.O. HR" & OIB},
                     {p.Drzava, p.Firma, p.OIB, p.Grad, p.CertName, p.IssuerDrzava, p.IssuerFirma})
        Assert.Equal(OIB, Potpisivanje.DohvatiOIBizCertifikata("FISKAL 1"))
        ' An unknown certificate name yields an empty OIB rather than an exception.
        Assert.Equal("", Potpisivanje.DohvatiOIBizCertifikata("FISKAL 9"))
        ' A comma in the organisation stays in the company name.
        PomocneFunkcije.ImportPFXCertificate(Pfx("FISKAL 4"), "lozinka")
        p = Potpisivanje.PodaciCertifikata("FISKAL 4")
        Assert.Equal({"FIRMA, D.O.O. ", OIB, "FISKAL 4"}, {p.Firma, p.OIB, p.CertName})
    End Sub

    <Fact>
    Public Sub ZkiJoinsFieldsInOrderWithDecimalPoint()
        PomocneFunkcije.ImportPFXCertificate(Pfx("FISKAL 1"), "lozinka")
        ' Fields "1", "2" and "3" are joined in order, and "125,50" becomes "125.50", giving
        ' "...123125.50".
        Dim zki = OpensslZki("FISKAL 1", OIB & Datum & "123" & "125.50")
        Assert.Equal(zki, Razno.ZastitniKodIzracun("FISKAL 1", OIB, Datum, "1", "2", "3", "125,50"))
        Assert.Equal(zki, Razno.ZastitniKodIzracun("FISKAL 1", Text.Encoding.ASCII.GetBytes(OIB & Datum & "123125.50")))
        ' An unknown certificate gives an empty ZKI.
        Assert.Equal("", Razno.ZastitniKodIzracun("FISKAL 9", OIB, Datum, "1", "2", "3", "125,50"))
    End Sub

    <Fact>
    Public Sub ImportRejectsBadPasswordAndNonPkcs12()
        Assert.False(PomocneFunkcije.ImportPFXCertificate(Pfx("FISKAL 1"), "kriva"))
        Assert.False(PomocneFunkcije.ImportPFXCertificate(Path.Combine(Tmp, "nije.pfx"), "lozinka"))
        Assert.False(PomocneFunkcije.ImportPFXCertificate(Path.Combine(Tmp, "nema.pfx"), "lozinka"))
        ' None of the three failed imports leaves anything in the store.
        Assert.Equal(0, Potpisivanje.ListaCertifikataUstoru().Count)
    End Sub
End Class
