' Signs data with SHA-1 and RSA through the native CryptoAPI, and manages certificates in the
' current user's personal "MY" system store: it can check for a certificate by subject, import one
' from a PFX file, or remove one. The Win32 module holds the hand-written P/Invoke declarations
' and constants. PomocneFunkcije opens the store, finds a certificate context by subject string,
' acquires that certificate's private key provider, then hashes and signs. Native handles are
' released in Finally blocks. Most methods report failure by returning Nothing or False rather
' than by throwing.
Option Strict Off
Option Explicit On

Imports System
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates
Imports System.Runtime.InteropServices
Imports System.IO
Imports FiskalizacijaDEVcf.FiskalizacijaDEVcf.CertAPI.Win32

Namespace CertAPI

''' <summary>
''' Hashing, signing and provider release are bound to coredll.dll, while the store, certificate and
''' PFX functions are bound to crypt32.dll, so these declarations resolve only where both libraries
''' are present.
''' </summary>
Public Module Win32

    'Win32 exported functions from various dll-s
    Declare Function CryptCreateHash Lib "coredll.dll" (ByVal hProv As IntPtr, ByVal Algid As Int32, ByVal hKey As IntPtr, ByVal dwFlags As Int32, ByRef phHash As IntPtr) As Boolean
    Declare Function CryptHashData Lib "coredll.dll" (ByVal hHash As IntPtr, ByVal pbData() As Byte, ByVal dwDataLen As Int32, ByVal dwFlags As Int32) As Boolean
    Declare Function CryptDestroyHash Lib "coredll.dll" (ByVal hHash As IntPtr) As Boolean

    ''' <summary>
    ''' The store provider is passed as an IntPtr so that a numeric provider id can be sent in place
    ''' of a string pointer. Auto marshals the store name in the platform's character set.
    ''' </summary>
    Declare Auto Function CertOpenStore Lib "crypt32.dll" (ByVal lpszStoreProvider As IntPtr, ByVal dwMsgAndCertEncodingType As Int32, ByVal hCryptProv As IntPtr, ByVal dwFlags As Int32, ByVal cchNameString As String) As IntPtr
    Declare Function CertCloseStore Lib "crypt32.dll" (ByVal hCertStore As IntPtr, ByVal dwFlags As Int32) As Boolean

    Declare Function CertEnumCertificatesInStore Lib "crypt32.dll" (ByVal hCertStore As IntPtr, ByVal pPrevCertContext As IntPtr) As IntPtr
    ''' <summary>
    ''' The find string is marshalled as UTF-16 because CERT_FIND_SUBJECT_STR compares wide strings.
    ''' </summary>
    Declare Function CertFindCertificateInStore Lib "crypt32.dll" ( _
       ByVal hCertStore As IntPtr, _
       ByVal dwCertEncodingType As Int32, _
       ByVal dwFindFlags As Int32, _
       ByVal dwFindType As Int32, _
       <[In](), MarshalAs(UnmanagedType.LPWStr)> ByVal pszFindString As String, _
       ByVal pPrevCertCntxt As IntPtr) As IntPtr
    Declare Function CertFreeCertificateContext Lib "crypt32.dll" (ByVal hCertStore As IntPtr) As Boolean

    Declare Function CertAddCertificateContextToStore Lib "crypt32.dll" (ByVal hCertStore As IntPtr, ByVal pCertContext As IntPtr, ByVal dwAddDisposition As Int32, ByVal ppStoreContext As IntPtr) As Int32
    Declare Function CertDeleteCertificateFromStore Lib "crypt32.dll" (ByVal pCertContext As IntPtr) As Boolean

    ''' <summary>
    ''' The three ByRef outputs are the provider handle, the key spec the key actually holds, and
    ''' whether the caller must release the provider.
    ''' </summary>
    Declare Auto Function CryptAcquireCertificatePrivateKey Lib "crypt32.dll" ( _
        <[In]()> ByVal pCert As IntPtr, _
        <[In]()> ByVal dwFlags As Int32, _
        <[In]()> ByVal pvReserved As IntPtr, _
        <[In](), Out()> ByRef phCryptProv As IntPtr, _
        <[In](), Out()> ByRef pdwKeySpec As Int32, _
        <[In](), Out()> ByRef pfCallerFreeProv As Boolean) As Boolean

    Declare Function CryptReleaseContext Lib "coredll.dll" (ByVal hProv As IntPtr, ByVal dwFlags As Int32) As Boolean
    ''' <summary>
    ''' Called with signature Nothing and signatureLen 0, this stores the required length in
    ''' signatureLen. A second call with a buffer of that size then fills it.
    ''' </summary>
    Declare Function CryptSignHash Lib "coredll.dll" ( _
        ByVal hHash As IntPtr, ByVal keySpec As Int32, _
        ByVal description As IntPtr, _
        ByVal flags As Int32, _
        <Out()> ByVal signature() As Byte, _
        <[In](), Out()> ByRef signatureLen As Int32) As Boolean

    'Win32 constants for export
    Public Const CERT_STORE_ADD_REPLACE_EXISTING = 3

    Public Const CERT_STORE_NAME = "MY"
    Public Const CERT_STORE_PROV_SYSTEM = 10
    ''' <summary>
    ''' 65536 is 1 &lt;&lt; 16. It selects the current-user location when used with the system store
    ''' provider.
    ''' </summary>
    Public Const CERT_SYSTEM_STORE_CURRENT_USER = 65536
    Public Const CRYPT_ACQUIRE_COMPARE_KEY_FLAG = 4
    Public Const CRYPT_ACQUIRE_USE_PROV_INFO_FLAG = 2
    Public Const CERT_STORE_READONLY_FLAG = 32768
    Public Const CERT_STORE_OPEN_EXISTING_FLAG = 16384
    Public Const CERT_FIND_SUBJECT_STR = 524295

    Public Const X509_ASN_ENCODING = 1
    Public Const PKCS_7_ASN_ENCODING = 65536
    Public Const RSA_CSP_PUBLICKEYBLOB = 19

    Public Const AT_SIGNATURE = 2
    Public Const AT_KEYEXCHANGE = 1
    Public Const CALG_SHA1 = 32772
    Public Const CRYPT_EXPORTABLE = 1
    Public Const CRYPT_USER_PROTECTED = 2
    Public Const CRYPT_MACHINE_KEYSET = 32
    Public Const CRYPT_USER_KEYSET = 4096

    ''' <summary>
    ''' The layout matches the native blob: a byte count, then a pointer to unmanaged memory that
    ''' must stay valid for the duration of each call that reads it.
    ''' </summary>
    Public Structure CRYPT_DATA_BLOB
        Public cbData As Int32
        Public pbData As IntPtr
    End Structure

    Declare Function PFXIsPFXBlob Lib "crypt32.dll" ( _
            ByRef pPfx As CRYPT_DATA_BLOB) As Boolean

    ''' <summary>
    ''' Returns a handle to a temporary in-memory store holding the PFX contents, or Zero when the
    ''' import fails, for example on a wrong password.
    ''' </summary>
    Declare Function PFXImportCertStore Lib "crypt32.dll" ( _
            ByRef pPfx As CRYPT_DATA_BLOB, _
            <MarshalAs(UnmanagedType.LPWStr)> ByVal szPassword As String, _
            ByVal dwFlags As Int32) As IntPtr

End Module


Public Module PomocneFunkcije

   ''' <summary>
   ''' Takes the first certificate in the user's MY store whose subject matches SubjectName and
   ''' signs the SHA-1 hash of input with its private key. Every exception is swallowed by the empty
   ''' Catch, including the one Array.Reverse raises when no signature was produced, so any failure
   ''' returns Nothing.
   ''' </summary>
   Public Function SignSHA1withRSA(ByVal SubjectName As String, ByVal input() As Byte) As Byte()
       Dim certificate = IntPtr.Zero
       Dim certStore = IntPtr.Zero
       Dim hash = IntPtr.Zero
       Dim provider = IntPtr.Zero
       Dim isCallerFree = False
       Dim retSign() As Byte = Nothing

       Try
           Dim CERT_STORE_PROV_SYSTEM As IntPtr = New IntPtr(Win32.CERT_STORE_PROV_SYSTEM)
           certStore = CertOpenStore(CERT_STORE_PROV_SYSTEM, 0, IntPtr.Zero, CERT_SYSTEM_STORE_CURRENT_USER, CERT_STORE_NAME)

           If certStore <> IntPtr.Zero Then
               ' This is only the starting value. CryptAcquireCertificatePrivateKey overwrites it
               ' with the spec of the key it finds, and CryptSignHash needs that same spec.
               Dim dwKeySpec As Int32 = Win32.AT_SIGNATURE

               ' certificate is still Zero here, so the search starts at the beginning of the
               ' store and returns the first match.
               certificate = CertFindCertificateInStore(certStore, X509_ASN_ENCODING, 0, CERT_FIND_SUBJECT_STR, SubjectName, certificate)

               ' USE_PROV_INFO locates the key through the certificate's provider info.
               ' COMPARE_KEY makes the call fail unless the private key matches the certificate's
               ' public key.
               If CryptAcquireCertificatePrivateKey(certificate, CRYPT_ACQUIRE_USE_PROV_INFO_FLAG Or CRYPT_ACQUIRE_COMPARE_KEY_FLAG, IntPtr.Zero, provider, dwKeySpec, isCallerFree) Then

                   If CryptCreateHash(provider, CALG_SHA1, IntPtr.Zero, 0, hash) Then
                       Dim ms As Stream = New MemoryStream(input)
                       ' Input is fed to the hash in 4096-byte chunks. For a 10000-byte input the
                       ' reads return 4096, 4096, 1808 and then 0, which ends the loop.
                       Dim buffer(4095) As Byte
                       Dim size As Int32

                       While True
                           size = ms.Read(buffer, 0, buffer.Length)

                           If size = 0 Then
                               Exit While
                           End If

                           If Not CryptHashData(hash, buffer, size, 0) Then
                               Throw New CryptographicException(Marshal.GetLastWin32Error())
                           End If
                       End While

                       Dim sigSize As Int32 = 0

                       'get signature length
                       If CryptSignHash(hash, dwKeySpec, IntPtr.Zero, 0, Nothing, sigSize) Then
                           ' sigSize is a byte count. A 2048-bit key gives 256, so the array spans
                           ' indexes 0 to 255.
                           retSign = New Byte(sigSize - 1) {}

                           'get signature
                           CryptSignHash(hash, dwKeySpec, IntPtr.Zero, 0, retSign, sigSize)
                       End If
                   End If
               End If
           End If

           'windows default signatures are reverse order
           'returned signature should now play nice with other RSA libraries (.NET and NSS).
           Array.Reverse(retSign)

       Catch ex As Exception


       Finally
           If (hash <> IntPtr.Zero) Then
               CryptDestroyHash(hash)
           End If
           ' The provider is released only when the acquire call reported that the caller owns it.
           ' Otherwise it stays with the certificate's cached key.
           If (isCallerFree AndAlso provider <> IntPtr.Zero) Then
               CryptReleaseContext(provider, 0)
           End If
           If (certificate <> IntPtr.Zero) Then
               CertFreeCertificateContext(certificate)
           End If
           ' The store is closed last, after the certificate context taken from it has been freed.
           If (certStore <> IntPtr.Zero) Then
               CertCloseStore(certStore, 0)
           End If
       End Try

       Return retSign
   End Function

   ''' <summary>
   ''' Same signing steps as the subject-based overload, but the native context comes from the
   ''' managed certificate's Handle. That context is left for the X509Certificate2 to own. There is
   ''' no Catch, so a CryptHashData failure reaches the caller, while a failed key or hash
   ''' acquisition simply returns Nothing.
   ''' </summary>
   Public Function SignSHA1withRSA(ByVal certificate As X509Certificate2, ByVal input() As Byte) As Byte()
       Dim provider As IntPtr = IntPtr.Zero
       Dim isCallerFree As Boolean = False
       Dim hash = IntPtr.Zero
       Dim retSign() As Byte = Nothing

       Try
           Dim handle As IntPtr = certificate.Handle
           Dim dwKeySpec As Int32 = Win32.AT_SIGNATURE

           If CryptAcquireCertificatePrivateKey(handle, CRYPT_ACQUIRE_USE_PROV_INFO_FLAG Or CRYPT_ACQUIRE_COMPARE_KEY_FLAG, IntPtr.Zero, provider, dwKeySpec, isCallerFree) Then

               If CryptCreateHash(provider, CALG_SHA1, IntPtr.Zero, 0, hash) Then
                   Dim ms As Stream = New MemoryStream(input)
                   Dim buffer(4095) As Byte
                   Dim size As Int32

                   'read data
                   While True
                       size = ms.Read(buffer, 0, buffer.Length)

                       If size = 0 Then
                           Exit While
                       End If

                       If Not CryptHashData(hash, buffer, size, 0) Then
                           Throw New CryptographicException(Marshal.GetLastWin32Error())
                       End If
                   End While

                   Dim sigSize As Int32 = 0

                   'get signature length
                   If CryptSignHash(hash, dwKeySpec, IntPtr.Zero, 0, Nothing, sigSize) Then
                       retSign = New Byte(sigSize - 1) {}

                       'get signature
                       CryptSignHash(hash, dwKeySpec, IntPtr.Zero, 0, retSign, sigSize)
                   End If
               End If
           End If

           'windows default signatures are reverse order
           'returned signature should now play nice with other RSA libraries (.NET and NSS).
           If retSign IsNot Nothing Then
               ' Reached only when a signature buffer exists, so a failed signing returns Nothing
               ' instead of throwing.
               Array.Reverse(retSign)
           End If

       Finally
           If (hash <> IntPtr.Zero) Then
               CryptDestroyHash(hash)
           End If

           If (isCallerFree AndAlso provider <> IntPtr.Zero) Then
               CryptReleaseContext(provider, 0)
           End If
       End Try

       Return retSign

   End Function

   ''' <summary>
   ''' Returns Nothing when the file does not exist. An empty file gives a zero-length array, since
   ''' fileLength - 1 is -1. A file over Int32.MaxValue bytes makes CInt throw OverflowException.
   ''' </summary>
   Public Function GetFile(ByVal filename As String) As Byte()
       GetFile = Nothing

       If System.IO.File.Exists(filename) = True Then
           Dim fileStream As System.IO.Stream
           fileStream = New System.IO.FileStream(filename, IO.FileMode.Open)

           Dim fileLength As Integer
           fileLength = CInt(fileStream.Length)

           Dim fileData(fileLength - 1) As Byte
           fileStream.Seek(0, IO.SeekOrigin.Begin)

           fileStream.Read(fileData, 0, fileLength)
           fileStream.Close()

           GetFile = fileData

       End If
   End Function


    ''' <summary>
    ''' Returns True when any certificate in the user's MY store has a subject matching SubjectName.
    ''' It returns False if the store cannot be opened, if nothing matches, or if any exception
    ''' occurs.
    ''' </summary>
    Public Function CheckIfExistPFXCertificate(ByVal SubjectName As String) As Boolean
        Dim found As Boolean = False
        Dim hCertStore As IntPtr = IntPtr.Zero
        Dim hCertCntxt As IntPtr = IntPtr.Zero

        Try

            Dim CERT_STORE_PROV_SYSTEM As IntPtr = New IntPtr(Win32.CERT_STORE_PROV_SYSTEM)
            hCertStore = CertOpenStore(CERT_STORE_PROV_SYSTEM, 0, IntPtr.Zero, CERT_SYSTEM_STORE_CURRENT_USER, CERT_STORE_NAME)

            If hCertStore <> IntPtr.Zero Then

                hCertCntxt = CertFindCertificateInStore(hCertStore, X509_ASN_ENCODING, 0, CERT_FIND_SUBJECT_STR, SubjectName, IntPtr.Zero)

                If hCertCntxt <> IntPtr.Zero Then
                    found = True
                End If
            End If

        Catch ex As Exception

        Finally

            If hCertCntxt <> IntPtr.Zero Then
                hCertCntxt = IntPtr.Zero
            End If

            If hCertStore <> IntPtr.Zero Then
                CertCloseStore(hCertStore, 0)
            End If

        End Try

        Return found
    End Function

    ''' <summary>
    ''' Reads a PFX file, imports it with the password into a temporary store, and copies each
    ''' certificate into the user's MY store, replacing existing duplicates. It returns False for a
    ''' missing or empty file, non-PFX content, a failed import or a store that will not open.
    ''' Otherwise the result comes from the last add.
    ''' </summary>
    Public Function ImportPFXCertificate(ByVal certificatePath As String, ByVal password As String) As Boolean
        Dim importCertStoreContext As IntPtr = IntPtr.Zero
        Dim certContext As IntPtr = IntPtr.Zero
        Dim certStore As IntPtr = IntPtr.Zero
        Dim blobDataHandle As IntPtr = IntPtr.Zero
        Dim result As Boolean = False
        Dim cpd As Win32.CRYPT_DATA_BLOB
        Try
            Dim filedata As Byte()

            filedata = GetFile(certificatePath)

            If filedata Is Nothing OrElse filedata.Length = 0 Then
                result = False

            Else
                cpd = New Win32.CRYPT_DATA_BLOB()
                cpd.cbData = filedata.Length
                ' The blob must point at an unmanaged copy because the native API reads through a
                ' raw pointer.
                cpd.pbData = Marshal.AllocHGlobal(filedata.Length)

                Marshal.Copy(filedata, 0, cpd.pbData, filedata.Length)


                If PFXIsPFXBlob(cpd) = False Then
                    result = False

                Else
                    ' CRYPT_USER_KEYSET puts the imported private keys in the current user's key
                    ' containers.
                    importCertStoreContext = Win32.PFXImportCertStore(cpd, password, CRYPT_USER_KEYSET)

                    ' This clears only the local reference; the caller's string is unaffected
                    ' because the parameter is ByVal.
                    password = Nothing

                    ' The raw bytes are freed right after the import, since the temporary store no
                    ' longer reads them.
                    Marshal.FreeHGlobal(cpd.pbData)

                    If importCertStoreContext = IntPtr.Zero Then
                        result = False

                    Else
                        Dim CERT_STORE_PROV_SYSTEM As IntPtr = New IntPtr(Win32.CERT_STORE_PROV_SYSTEM)
                        certStore = CertOpenStore(CERT_STORE_PROV_SYSTEM, 0, IntPtr.Zero, CERT_SYSTEM_STORE_CURRENT_USER, CERT_STORE_NAME)

                        If certStore = IntPtr.Zero Then

                            result = False
                        Else

                            ' Each enumeration call takes the previous context, frees it and
                            ' returns the next. After the last certificate it returns Zero, which
                            ' ends the loop and leaves Finally nothing to free. InlineAssignHelper
                            ' lets the assignment happen inside the condition.
                            While InlineAssignHelper(certContext, CertEnumCertificatesInStore(importCertStoreContext, certContext)) <> IntPtr.Zero

                                ' result is overwritten on every pass. For example, with three
                                ' certificates where the second add fails and the third succeeds,
                                ' the method returns True.
                                If 0 = CertAddCertificateContextToStore(certStore, certContext, CERT_STORE_ADD_REPLACE_EXISTING, IntPtr.Zero) Then

                                    result = False
                                Else
                                    result = True
                                End If

                            End While

                        End If
                    End If
                End If

            End If

        Catch ex As Exception

        Finally

            If blobDataHandle <> IntPtr.Zero Then
                Marshal.FreeHGlobal(blobDataHandle)
            End If

            If certContext <> IntPtr.Zero Then
                CertFreeCertificateContext(certContext)
            End If

            If importCertStoreContext <> IntPtr.Zero Then
                CertCloseStore(importCertStoreContext, 0)
            End If

            If certStore <> IntPtr.Zero Then
                CertCloseStore(certStore, 0)
            End If

        End Try

        Return result
    End Function

    ''' <summary>
    ''' Deletes the first certificate in the user's MY store whose subject matches SubjectName. It
    ''' returns True only when one was found and deleted; any further matching certificates stay in
    ''' the store.
    ''' </summary>
    Public Function RemovePFXCertificate(ByVal SubjectName As String) As Boolean
        Dim result As Boolean = False
        Dim certificate As IntPtr = IntPtr.Zero
        Dim certStore As IntPtr = IntPtr.Zero

        Try

            Dim CERT_STORE_PROV_SYSTEM As IntPtr = New IntPtr(Win32.CERT_STORE_PROV_SYSTEM)
            certStore = CertOpenStore(CERT_STORE_PROV_SYSTEM, 0, IntPtr.Zero, CERT_SYSTEM_STORE_CURRENT_USER, CERT_STORE_NAME)

            If certStore <> IntPtr.Zero Then
                certificate = CertFindCertificateInStore(certStore, X509_ASN_ENCODING, 0, CERT_FIND_SUBJECT_STR, SubjectName, IntPtr.Zero)

                If certificate <> IntPtr.Zero Then
                    ' The delete call also frees the certificate context, which is why Finally
                    ' only clears the variable.
                    If (CertDeleteCertificateFromStore(certificate)) Then
                        result = True
                    End If
                End If
            End If

        Catch ex As Exception

        Finally

            If certificate <> IntPtr.Zero Then
                certificate = IntPtr.Zero
            End If

            If certStore <> IntPtr.Zero Then
                CertCloseStore(certStore, 0)
            End If

        End Try

        Return result
    End Function

    ''' <summary>
    ''' VB has no assignment expression, so this stores value into target and returns it, letting a
    ''' While condition assign and test in one step.
    ''' </summary>
    Private Function InlineAssignHelper(Of T)(ByRef target As T, ByVal value As T) As T
        target = value
        Return value
    End Function
End Module
End Namespace
