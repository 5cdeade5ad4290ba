''' <summary>
''' Groups twelve String properties with no logic; even the date-named and number-named ones are
''' plain text, so none of them is parsed or format-checked here.
''' </summary>
Public Class WebServicePKIVo
    Public Property ID As String
    Public Property TECTYP As String
    Public Property Name As String
    Public Property Birthday As String
    Public Property TECCTP As String
    Public Property notAfter As String
    Public Property notBefore As String
    Public Property Email As String
    Public Property CertSerialNnumber As String
    Public Property GetCardNO As String
    Public Property IssuerName As String
    Public Property sr0 As String
End Class
