''' <summary>
''' 讀卡機檢查: 經由 SCTK 讀卡元件 (SCTKLib._DSCTK) 驗證 PIN 碼並讀出卡片上的憑證與卡號。
''' 元件以 CreateObject("SCTKLib.SCTK") 建立。
''' </summary>
Public Class frmCertificateCheck
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Created on the first CheckCardNO call and reused by every later call on this form.
    ''' </summary>
    Private oSCTK As SCTKLib._DSCTK
    ''' <summary>
    ''' oCertBaseInfo and oICCardID are passed to the reader component in CheckCardNO, and
    ''' GetCardinfo and GetCardNO read them back, so those two methods depend on an earlier
    ''' CheckCardNO that returned "驗證通過".
    ''' </summary>
    Private oCertBaseInfo As Object
    Private oICCardID As Object

    ''' <summary>
    ''' 驗證 PIN 碼並讀出卡片憑證。成功時回傳 "驗證通過",否則回傳帶有元件錯誤代碼的訊息
    ''' (12002 讀卡機或卡片, 12003 PIN 碼)。
    ''' </summary>
    Public Function CheckCardNO(ByVal sPin As String) As String
        Try
            If oSCTK Is Nothing Then
                ' The component is created late-bound by its registered name and assigned to the
                ' interface-typed field.
                oSCTK = CreateObject("SCTKLib.SCTK")
            End If
            ' Each component call signals success with 0. The first non-zero code is returned
            ' inside the message, and the later steps do not run.
            Dim iResult As Integer = oSCTK.CheckPinCode(sPin)
            If iResult <> 0 Then
                Return "卡片驗證失敗,錯誤代碼 : " & iResult
            End If
            Dim oCertificate As Object = Nothing
            ' Slot 0 is read. The certificate returned in oCertificate is the input that
            ' GetCertInfo parses into oCertBaseInfo.
            iResult = oSCTK.GetCertFromICCard(0, oCertificate, oICCardID)
            If iResult <> 0 Then
                Return "讀取卡片憑證失敗,錯誤代碼 : " & iResult
            End If
            iResult = oSCTK.GetCertInfo(oCertificate, oCertBaseInfo)
            If iResult <> 0 Then
                Return "讀取憑證資料失敗,錯誤代碼 : " & iResult
            End If
            Return "驗證通過"
        Catch ex As Exception
            ' Exceptions become a message string instead of propagating. If CreateObject throws,
            ' oSCTK stays Nothing, so the next call tries to create it again.
            Return "讀卡元件發生錯誤 : " & ex.Message
        End Try
    End Function

    ''' <summary>
    ''' CheckCardNO 通過後的憑證資料。certBaseInfo 依序為: 姓名 (CN)、身分證統一編號、簽發者、
    ''' 憑證序號、有效起日、有效迄日、Email。
    ''' </summary>
    Public Function GetCardinfo() As t_AxSCTK1
        Dim ss1 As New t_AxSCTK1
        ' The indexes 0 to 6 follow the order listed in the summary. Changing that order maps
        ' fields to the wrong properties.
        ss1.Name = oCertBaseInfo(0)
        ss1.Idno = oCertBaseInfo(1)
        ss1.IssuerName = oCertBaseInfo(2)
        ss1.CertSerialNnumber = oCertBaseInfo(3)
        ss1.notBefore = oCertBaseInfo(4)
        ss1.notAfter = oCertBaseInfo(5)
        ss1.Email = oCertBaseInfo(6)
        Return ss1
    End Function

    ''' <summary>
    ''' CheckCardNO 通過後的 IC 卡卡號。
    ''' </summary>
    Public Function GetCardNO() As String
        Return CStr(oICCardID)
    End Function
End Class
