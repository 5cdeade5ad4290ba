' Stand-in for the SCTK smart-card ActiveX control (ProgId "SCTKLib.SCTK") and the card reader
' behind it. The card in the reader is the PKCS#12 file card.p12 beside the program; its password
' is the card's PIN. The certificate on the card is the one in that file; the IC card number is
' the OU attribute of its subject, and the holder's ID number its serialNumber attribute.
' Return codes: 0 success, 12002 no card in the reader (no card.p12) or the card was not
' opened, 12003 wrong PIN. On Windows the registered control answers instead of this class.
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Security.Cryptography
Imports System.Security.Cryptography.X509Certificates

<ProgId("SCTKLib.SCTK"), ClassInterface(ClassInterfaceType.None)>
Public Class SCTK
    Implements SCTKLib._DSCTK

    Private Const CARD_FILE As String = "card.p12"
    Private Const ERR_CARD As Integer = 12002
    Private Const ERR_PIN As Integer = 12003

    Private oCard As X509Certificate2

    Public Property bLogAll As Boolean Implements SCTKLib._DSCTK.bLogAll
    Public Property nid As Integer Implements SCTKLib._DSCTK.nid
    Public Property logDirPath As String Implements SCTKLib._DSCTK.logDirPath
    Public Property bSaveSCTK As Boolean Implements SCTKLib._DSCTK.bSaveSCTK

    ''' <summary>Opens the card in the reader with the PIN.</summary>
    Public Function CheckPinCode(pin As Object) As Integer Implements SCTKLib._DSCTK.CheckPinCode
        oCard = Nothing
        Dim sCardPath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, CARD_FILE)
        If Not File.Exists(sCardPath) Then Return ERR_CARD
        Try
            oCard = New X509Certificate2(File.ReadAllBytes(sCardPath), CStr(pin))
        Catch ex As CryptographicException
            Return ERR_PIN
        End Try
        Return 0
    End Function

    ''' <summary>The certificate (DER bytes) and the IC card number of the opened card.</summary>
    Public Function GetCertFromICCard(certNum As Short, ByRef certificate As Object, ByRef icCardID As Object) As Integer Implements SCTKLib._DSCTK.GetCertFromICCard
        If oCard Is Nothing Then Return ERR_CARD
        certificate = oCard.RawData
        icCardID = NamePart(oCard.SubjectName, "OU")
        Return 0
    End Function

    ''' <summary>
    ''' certBaseInfo: a String array of the holder's name (CN), ID number (serialNumber), the
    ''' issuer's name (CN), the serial number (hex), notBefore and notAfter (yyyyMMddHHmmss), Email.
    ''' </summary>
    Public Function GetCertInfo(certificate As Object, ByRef certBaseInfo As Object) As Integer Implements SCTKLib._DSCTK.GetCertInfo
        Dim oCert As New X509Certificate2(CType(certificate, Byte()))
        certBaseInfo = New String() {
            oCert.GetNameInfo(X509NameType.SimpleName, False),
            NamePart(oCert.SubjectName, "SERIALNUMBER"),
            oCert.GetNameInfo(X509NameType.SimpleName, True),
            oCert.SerialNumber,
            oCert.NotBefore.ToString("yyyyMMddHHmmss"),
            oCert.NotAfter.ToString("yyyyMMddHHmmss"),
            oCert.GetNameInfo(X509NameType.EmailName, False)}
        Return 0
    End Function

    Private Function NamePart(oName As X500DistinguishedName, sKey As String) As String
        For Each sLine As String In oName.Format(True).Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            If sLine.StartsWith(sKey & "=", StringComparison.OrdinalIgnoreCase) Then Return sLine.Substring(sKey.Length + 1)
        Next
        Return ""
    End Function

    ' The program uses none of the control's other functions.
    Public Function CheckCertValidateByCRL(certificate As Object) As Integer Implements SCTKLib._DSCTK.CheckCertValidateByCRL
        Throw New NotSupportedException()
    End Function

    Public Function DataDecryption(inData As Object, pin As Object, ByRef outData As Object) As Integer Implements SCTKLib._DSCTK.DataDecryption
        Throw New NotSupportedException()
    End Function

    Public Function DataEncryption(inData As Object, certificate As Object, ByRef outData As Object) As Integer Implements SCTKLib._DSCTK.DataEncryption
        Throw New NotSupportedException()
    End Function

    Public Function MakeDataCredential(DataSource As Short, tbsData As Object, pin As Object, ByRef credential As Object) As Integer Implements SCTKLib._DSCTK.MakeDataCredential
        Throw New NotSupportedException()
    End Function

    Public Function VerifyDataCredential(credential As Object, tbsData As Object, ByRef subjectDN As Object, ByRef CredTime As Object) As Integer Implements SCTKLib._DSCTK.VerifyDataCredential
        Throw New NotSupportedException()
    End Function
End Class
