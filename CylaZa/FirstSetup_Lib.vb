Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' 登入與第一次設定用的伺服器呼叫: sendJsonStr 送往申報縣市伺服器 (登錄檔 WebService),
''' 縣市清單取自中央伺服器 (登錄檔 WebServers)。
''' </summary>
Public Class FirstSetup_Lib
    ''' <summary>
    ''' Every registry read in this class goes through this instance, so the key path is chosen
    ''' again on each call.
    ''' </summary>
    Private cRegistryLib As New RegistryLib

    Public Function GetRegistryWebServers() As String
        ' If the value is absent, this returns the placeholder "無WebServers", which then becomes
        ' the host part of any URL built from it.
        Return cRegistryLib.GetRegistryValue("WebServers")
    End Function

    Public Function GetDownloadPASUrl() As String
        ' The host comes from the WebServers value, the central server, not from the WebService
        ' value used by Call_WebServiceResult.
        Return "http://" & GetRegistryWebServers() & "/NVOCI/DownloadPAS.txt"
    End Function

    Public Function SetJsonDataParam2(ByVal sFunctionName As String, ByVal param1 As String, ByVal param2 As String,
                                      ByRef sstatus As String, ByRef smsg As String) As String
        ' The parameters are passed in order, and that order is kept in the JSON array sent to the
        ' server.
        Return Call_WebServiceResult(sFunctionName, sstatus, smsg, param1, param2)
    End Function

    Public Function SetJsonDataParam3(ByVal sFunctionName As String, ByVal param1 As String, ByVal param2 As String, ByVal param3 As String,
                                      ByRef sstatus As String, ByRef smsg As String) As String
        Return Call_WebServiceResult(sFunctionName, sstatus, smsg, param1, param2, param3)
    End Function

    '送出 [{"param":…},…],回傳 data 的第一筆 (無資料時為 "")
    Private Function Call_WebServiceResult(ByVal sFunctionName As String, ByRef sstatus As String, ByRef smsg As String,
                                           ByVal ParamArray params() As String) As String
        ' Each parameter becomes one {"param": value} object in the order received.
        ' Formatting.None then serialises the array on a single line.
        Dim DtaList As New JArray
        For Each sParam As String In params
            DtaList.Add(New JObject(New JProperty("param", sParam)))
        Next
        Dim objService As New LorradorWebService.LorradorWebServiceService()
        ' An infinite timeout means the call waits as long as the server takes, and the caller is
        ' blocked until then.
        objService.Timeout = System.Threading.Timeout.Infinite
        ' The service host is read from the WebService registry value on every call, so a newly
        ' written host is used from the next call on.
        objService.Url = "http://" & cRegistryLib.GetRegistryValue("WebService") & "/NVOCI/services/NvociWebService"
        ' status and msg are copied into the ByRef outputs before data is inspected, so the caller
        ' receives them even when data is empty.
        Dim RetObj As JObject = JsonConvert.DeserializeObject(objService.sendJsonStr("NvociWebService", sFunctionName, DtaList.ToString(Formatting.None)))
        sstatus = RetObj("status").ToString()
        smsg = RetObj("msg").ToString()
        Dim d1 As JArray = RetObj("data")
        ' Only the first element of data is returned, and any further elements are ignored.
        If d1.Count = 0 Then Return ""
        Return d1(0).ToString()
    End Function
End Class
