' Finds X.509 certificates in a Windows certificate store by common name, reads fields out of
' their subject and issuer names, and signs text with them. Each short overload fixes the store to
' CurrentUser\My and forwards to the full one. ZastitniKodIzracun chains the parts:
' DohvatiCertifikat finds the certificate, ZKI joins the invoice fields, PotpisiTekst signs them
' through CertAPI.PomocneFunkcije.SignSHA1withRSA, and ComputeHash turns the signature into an MD5
' hex string. The store methods open and close their own store and catch every exception,
' returning what they have gathered instead of throwing.
Imports System.Security.Cryptography.X509Certificates
Imports System.Text
Imports System.Security.Cryptography
Imports DigitalniCert = System.Security.Cryptography.X509Certificates
Imports FiskalizacijaDEVcf.FiskalizacijaDEVcf.CertPodaci


Namespace PopratneFunkcije
    ''' <summary>
    ''' Razno potpisivanje
    ''' </summary>
    Public Class Potpisivanje

        ''' <summary>
        ''' Searches the current user's personal store.
        ''' </summary>
        Public Shared Function DohvatiCertifikat(certificateSubject As String) As DigitalniCert.X509Certificate2
            Return DohvatiCertifikat(certificateSubject, StoreLocation.CurrentUser, StoreName.My)
        End Function

        ''' <summary>
        ''' Returns the first certificate, in store enumeration order, whose name matches, or
        ''' Nothing when none matches or the store cannot be opened or read.
        ''' </summary>
        Public Shared Function DohvatiCertifikat(certificateSubject As String, storeLocation As StoreLocation, storeName As StoreName) As DigitalniCert.X509Certificate2
            Dim certifikat As DigitalniCert.X509Certificate2 = Nothing
            Dim store As DigitalniCert.X509Store = Nothing
            Try
                store = New X509Store(storeName, storeLocation)
                ' OpenExistingOnly makes Open fail instead of creating a missing store; that
                ' failure is caught below and Nothing is returned.
                store.Open(OpenFlags.OpenExistingOnly)

                Dim certifikatEnumerator As DigitalniCert.X509Certificate2Enumerator = store.Certificates.GetEnumerator()
                Dim cert As DigitalniCert.X509Certificate2
                While certifikatEnumerator.MoveNext()
                    cert = certifikatEnumerator.Current
                    ' Only the subject is uppercased, and Contains is a case-sensitive substring
                    ' test. So "Firma" looks for "CN=FIRMA", misses a name holding "CN=Firma", and
                    ' also matches "CN=FIRMA2", whichever comes first.
                    If cert.GetName().Contains(String.Format("CN={0}", certificateSubject.ToUpper())) Then
                        certifikat = cert
                        Exit While
                    End If
                End While
            Catch e As Exception
            Finally
                ' Runs on success and on a caught exception, so the store is closed once it has
                ' been constructed, even if Open failed.
                If store IsNot Nothing Then store.Close()
            End Try
            Return certifikat
        End Function

        ''' <summary>
        ''' Uses the OIB parsed from the subject's O= component of the first matching certificate in
        ''' CurrentUser\My.
        ''' </summary>
        Public Shared Function DohvatiOIBizCertifikata(certificateSubject As String) As String
            Return DohvatiOIBizCertifikata(certificateSubject, StoreLocation.CurrentUser, StoreName.My)
        End Function

        ''' <summary>
        ''' With no matching certificate, the OIB of a fresh, unfilled CertPodaci is returned.
        ''' </summary>
        Public Shared Function DohvatiOIBizCertifikata(certificateSubject As String, storeLocation As StoreLocation, storeName As StoreName) As String
            Return PodaciCertifikata(certificateSubject, storeLocation, storeName).OIB
        End Function

        Public Shared Function ListaCertifikataUstoru() As SpisakCertifikata
            Return ListaCertifikataUstoru(StoreLocation.CurrentUser, StoreName.My)
        End Function

        ''' <summary>
        ''' Builds one CertPodaci per certificate in the store, with no filtering. An exception
        ''' stops the loop, and the list gathered so far is returned.
        ''' </summary>
        Public Shared Function ListaCertifikataUstoru(storeLocation As StoreLocation, storeName As StoreName) As SpisakCertifikata
            Dim listaCerti As New SpisakCertifikata
            Dim store As DigitalniCert.X509Store = Nothing
            Try
                store = New X509Store(storeName, storeLocation)
                store.Open(OpenFlags.OpenExistingOnly)

                Dim certifikatEnumerator As DigitalniCert.X509Certificate2Enumerator = store.Certificates.GetEnumerator()
                Dim cert As DigitalniCert.X509Certificate2

                Dim nameParts() As String
                Dim prefix As String

                While certifikatEnumerator.MoveNext()
                    cert = certifikatEnumerator.Current
                    Dim podaci As New CertPodaci.CertPodaci
                    ' parsiranje cert.Subject, in the order of GetName with "; " between entries and no
                    ' quotes, so a value that holds a comma stays whole.
                    nameParts = cert.SubjectName.Decode(X500DistinguishedNameFlags.UseSemicolons Or X500DistinguishedNameFlags.DoNotUseQuotes).Split(";"c)
                    For Each namePart As String In nameParts
                        ' A component shorter than two characters after trimming matches no case.
                        prefix = Left(namePart.TrimStart(), 2)

                        ' The prefix is only two characters, so "CN" matches " CN=" and "O="
                        ' cannot be confused with "OU".
                        Select Case prefix
                            Case "C="
                                ' The country is expected first in the name with no leading space,
                                ' so only "C=" is skipped. The other offsets of 3 and 4 assume the
                                ' "; " separator left a leading space.
                                podaci.Drzava = namePart.Substring(2)
                            Case "O="
                                ' Takes the text between " O=" and the last "HR" as the company
                                ' and everything after that "HR" as the OIB. For example, "
                                ' O=FIRMA D.O.O. HR12345678901" gives Firma "FIRMA D.O.O. "
                                ' (trailing space kept) and OIB "12345678901". With no "HR" the
                                ' whole value is the company and the OIB stays empty.
                                podaci.Firma = namePart.Substring(3, If(namePart.LastIndexOf("HR") < 0, namePart.Length, namePart.LastIndexOf("HR")) - 3)
                                If namePart.LastIndexOf("HR") >= 0 Then podaci.OIB = namePart.Substring(namePart.LastIndexOf("HR") + 2)
                            ' Offset 3 skips " L=", so " L=ZAGREB" gives "ZAGREB".
                            Case "L="
                                podaci.Grad = namePart.Substring(3)
                            ' Offset 4 skips " CN=", so " CN=FIRMA" gives "FIRMA".
                            Case "CN"
                                podaci.CertName = namePart.Substring(4)
                        End Select
                    Next

                    ' parsiranje cert.Issuer
                    nameParts = cert.IssuerName.Decode(X500DistinguishedNameFlags.UseSemicolons Or X500DistinguishedNameFlags.DoNotUseQuotes).Split(";"c)
                    ' Issuer components are cut the same way as the subject's, but with a
                    ' different set of fields.
                    For Each namePart As String In nameParts
                        prefix = Left(namePart.TrimStart(), 2)

                        Select Case prefix
                            Case "C="
                                podaci.IssuerDrzava = namePart.Substring(2)
                            Case "O="
                                ' Unlike the subject, the issuer's organisation keeps its whole
                                ' value. It is not split at "HR".
                                podaci.IssuerFirma = namePart.Substring(3)
                            ' Offset 4 skips " OU=", so " OU=Issuing CA" gives "Issuing CA".
                            Case "OU"
                                podaci.IssuerCertName = namePart.Substring(4)
                        End Select
                    Next

                    ' GetExpirationDateString gives the local expiry time as text, and CDate
                    ' parses it back with the current culture. If parsing throws, the whole
                    ' listing ends at this certificate.
                    podaci.CertExpireDate = CDate(cert.GetExpirationDateString)
                    listaCerti.Add(podaci)
                End While
            Catch e As Exception
            Finally
                If store IsNot Nothing Then store.Close()
            End Try
            Return listaCerti
        End Function

        Public Shared Function PodaciCertifikata(certificateSubject As String) As CertPodaci.CertPodaci
            Return PodaciCertifikata(certificateSubject, StoreLocation.CurrentUser, StoreName.My)
        End Function

        ''' <summary>
        ''' Uses the same name match as DohvatiCertifikat and the same parsing as
        ''' ListaCertifikataUstoru, but only for the first match. With no match, or on an exception,
        ''' it returns the CertPodaci as far as it was filled.
        ''' </summary>
        Public Shared Function PodaciCertifikata(certificateSubject As String, storeLocation As StoreLocation, storeName As StoreName) As CertPodaci.CertPodaci
            Dim podaci As New CertPodaci.CertPodaci
            Dim store As DigitalniCert.X509Store = Nothing
            Try
                store = New X509Store(storeName, storeLocation)
                store.Open(OpenFlags.OpenExistingOnly)

                Dim certifikatEnumerator As DigitalniCert.X509Certificate2Enumerator = store.Certificates.GetEnumerator()
                Dim cert As DigitalniCert.X509Certificate2

                Dim nameParts() As String
                Dim prefix As String

                While certifikatEnumerator.MoveNext()
                    cert = certifikatEnumerator.Current
                    ' This is a case-sensitive substring test on the uppercased subject, exactly
                    ' as in DohvatiCertifikat.
                    If cert.GetName().Contains(String.Format("CN={0}", certificateSubject.ToUpper())) Then

                        ' parsiranje cert.Subject
                        nameParts = cert.SubjectName.Decode(X500DistinguishedNameFlags.UseSemicolons Or X500DistinguishedNameFlags.DoNotUseQuotes).Split(";"c)
                        For Each namePart As String In nameParts
                            prefix = Left(namePart.TrimStart(), 2)

                            Select Case prefix
                                Case "C="
                                    podaci.Drzava = namePart.Substring(2)
                                Case "O="
                                    podaci.Firma = namePart.Substring(3, If(namePart.LastIndexOf("HR") < 0, namePart.Length, namePart.LastIndexOf("HR")) - 3)
                                    If namePart.LastIndexOf("HR") >= 0 Then podaci.OIB = namePart.Substring(namePart.LastIndexOf("HR") + 2)
                                Case "L="
                                    podaci.Grad = namePart.Substring(3)
                                Case "CN"
                                    podaci.CertName = namePart.Substring(4)
                            End Select
                        Next

                        ' parsiranje cert.Issuer
                        nameParts = cert.IssuerName.Decode(X500DistinguishedNameFlags.UseSemicolons Or X500DistinguishedNameFlags.DoNotUseQuotes).Split(";"c)
                        For Each namePart As String In nameParts
                            prefix = Left(namePart.TrimStart(), 2)

                            Select Case prefix
                                Case "C="
                                    podaci.IssuerDrzava = namePart.Substring(2)
                                Case "O="
                                    podaci.IssuerFirma = namePart.Substring(3)
                                Case "OU"
                                    podaci.IssuerCertName = namePart.Substring(4)
                            End Select
                        Next

                        podaci.CertExpireDate = CDate(cert.GetExpirationDateString)
                        ' Stops at the first match, so later certificates with the same name are
                        ' ignored.
                        Exit While
                    End If
                End While

            Catch e As Exception
            Finally
                If store IsNot Nothing Then store.Close()
            End Try
            Return podaci
        End Function

        ''' <summary>
        ''' Returns Nothing for a missing certificate or when signing throws. The text is encoded as
        ''' ASCII, so any non-ASCII character is signed as '?'.
        ''' </summary>
        Public Shared Function PotpisiTekst(tekst As String, certifikat As DigitalniCert.X509Certificate2) As Byte()

            If certifikat Is Nothing Then Return Nothing

            Dim potpisaniTekst As Byte() = Nothing
            Try
                potpisaniTekst = CertAPI.PomocneFunkcije.SignSHA1withRSA(certifikat, Encoding.ASCII.GetBytes(tekst))
            Catch e As Exception

            End Try
            Return potpisaniTekst
        End Function

        ''' <summary>
        ''' Passes the subject name itself to SignSHA1withRSA. It returns Nothing for a Nothing
        ''' subject or when signing throws.
        ''' </summary>
        Public Shared Function PotpisiTekst(certificateSubject As String, input As Byte()) As Byte()

            If certificateSubject Is Nothing Then Return Nothing

            Dim potpisaniTekst As Byte() = Nothing
            Try
                potpisaniTekst = CertAPI.PomocneFunkcije.SignSHA1withRSA(certificateSubject, input)
            Catch e As Exception

            End Try
            Return potpisaniTekst
        End Function

    End Class

    Public Class Razno

        ''' <summary>
        ''' Looks the certificate up in CurrentUser\My by subject. If none is found, the signature
        ''' is Nothing and the result is an empty string.
        ''' </summary>
        Public Shared Function ZastitniKodIzracun( _
                                certificateSubject As String, _
                                oibObveznika As String, _
                                datumVrijemeIzdavanjaRacuna As String, _
                                brojcanaOznakaRacuna As String, _
                                oznakaPoslovnogProstora As String, _
                                oznakaNaplatnogUredaja As String, _
                                ukupniIznosRacuna As String _
                                ) As String

            Dim certifikat As DigitalniCert.X509Certificate2 = Potpisivanje.DohvatiCertifikat(certificateSubject)
            Return ZKI(certifikat, oibObveznika, datumVrijemeIzdavanjaRacuna, brojcanaOznakaRacuna, oznakaPoslovnogProstora, oznakaNaplatnogUredaja, ukupniIznosRacuna)

        End Function

        ''' <summary>
        ''' This overload goes straight to SignSHA1withRSA without a try block, so an exception
        ''' thrown there reaches the caller rather than becoming an empty result.
        ''' </summary>
        Public Shared Function ZastitniKodIzracun(certificateSubject As String, input As Byte()) As String
            Return ComputeHash(CertAPI.PomocneFunkcije.SignSHA1withRSA(certificateSubject, input))
        End Function

        ''' <summary>
        ''' MD5 gives 16 bytes, and each byte is formatted as two lowercase hex digits with zero
        ''' padding (byte 10 becomes "0a"), so the result is always 32 characters. It returns
        ''' Nothing if hashing throws, for example on a Nothing array.
        ''' </summary>
        Private Shared Function ComputeHash(objectAsBytes As Byte()) As String
            Dim hasher As MD5 = MD5.Create()
            Try
                Dim result As Byte() = hasher.ComputeHash(objectAsBytes)


                ' Create a new Stringbuilder to collect the bytes 
                ' and create a string. 
                Dim sBuilder As New StringBuilder()

                ' Loop through each byte of the hashed data  
                ' and format each one as a hexadecimal string. 
                Dim i As Integer
                For i = 0 To result.Length - 1
                    sBuilder.Append(result(i).ToString("x2"))
                Next i

                ' Return the hexadecimal string. 
                Return sBuilder.ToString()
            Catch e As Exception
                Return Nothing
            Finally
                ' Runs on both the return path and the exception path.
                hasher.Dispose()
            End Try
        End Function

        ''' <summary>
        ''' Joins the fields with no separators in this fixed order. Changing the order or adding
        ''' separators changes the signed text and so the resulting code.
        ''' </summary>
        Private Shared Function ZKI(certifikat As DigitalniCert.X509Certificate2, oibObveznika As String, datumVrijemeIzdavanjaRacuna As String, brojcanaOznakaRacuna As String, _
                         oznakaPoslovnogProstora As String, oznakaNaplatnogUredaja As String, ukupniIznosRacuna As String) As String
            Dim rezultat As String = ""

            Dim xmltosign As New StringBuilder
            xmltosign.Append(oibObveznika)
            xmltosign.Append(datumVrijemeIzdavanjaRacuna)
            xmltosign.Append(brojcanaOznakaRacuna)
            xmltosign.Append(oznakaPoslovnogProstora)
            xmltosign.Append(oznakaNaplatnogUredaja)
            ' Only the amount is normalised, turning each comma into a dot, so "125,50" is signed
            ' as "125.50". The other fields go in exactly as given.
            xmltosign.Append(ukupniIznosRacuna.Replace(",", "."))

            Dim potpisaniTekst As Byte() = Potpisivanje.PotpisiTekst(xmltosign.ToString, certifikat)
            ' If signing failed, the result stays an empty string rather than Nothing.
            If Not potpisaniTekst Is Nothing Then
                rezultat = ComputeHash(potpisaniTekst)
            End If
            Return rezultat
        End Function

        ''' <summary>
        ''' Signs the given bytes by subject name and hashes the signature. If signing yields
        ''' Nothing, it returns an empty string.
        ''' </summary>
        Private Shared Function ZKI(certificateSubject As String, input As Byte()) As String
            Dim rezultat As String = ""
            Dim potpisaniTekst As Byte() = Potpisivanje.PotpisiTekst(certificateSubject, input)
            If Not potpisaniTekst Is Nothing Then
                rezultat = ComputeHash(potpisaniTekst)
            End If
            Return rezultat
        End Function

    End Class

End Namespace
