' Holds one certificate's subject and issuer details and its expiry. SpisakCertifikata is a typed
' list of these built on CollectionBase.
Imports FiskalizacijaDEVcf.FiskalizacijaDEVcf.CertPodaci

Namespace CertPodaci

Public Class CertPodaci
    Public Drzava As String = ""
    Public Firma As String = ""
    Public OIB As String = ""
    Public Grad As String = ""
    Public CertName As String = ""

    Public IssuerDrzava As String = ""
    Public IssuerFirma As String = ""
    Public IssuerCertName As String = ""

    Public CertExpireDate As DateTime

End Class

Public Class SpisakCertifikata : Inherits CollectionBase
    Public Sub Add(ByVal certPodaci As CertPodaci)
        List.Add(certPodaci)
    End Sub
    ''' <summary>
    ''' The default indexer casts stored items back to CertPodaci; an index out of range throws from
    ''' the underlying list.
    ''' </summary>
    Default Public Property CertPodaci(ByVal index As Integer) As CertPodaci
        Get
            Return CType(List(index), CertPodaci)
        End Get
        Set(ByVal value As CertPodaci)
            List(index) = value
        End Set
    End Property
End Class


End Namespace
