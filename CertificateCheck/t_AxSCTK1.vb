''' <summary>
''' 讀卡機讀出的憑證資料 (frmCertificateCheck.GetCardinfo 的結果)。
''' notAfter / notBefore 為 yyyyMMddHHmmss。
''' </summary>
Public Class t_AxSCTK1
    Public Property Idno As String = ""
    Public Property Name As String = ""
    Public Property IssuerName As String = ""
    Public Property notAfter As String = ""
    Public Property notBefore As String = ""
    Public Property Email As String = ""
    Public Property CertSerialNnumber As String = ""
End Class
