''' <summary>
''' 登錄檔 HKCU\Software\Nvoci (64 位元系統為 Wow6432Node\Nvoci) 的讀寫: 中央伺服器、申報縣市伺服器、
''' 縣市、身分別、版本與 Proxy。
''' </summary>
Public Class RegistryLib
    ''' <summary>
    ''' A non-empty CommonProgramFiles(x86) variable selects the Wow6432Node path. Reads and writes
    ''' both call this, so they always use the same key.
    ''' </summary>
    Private Function KeyName() As String
        If Not System.Environment.GetEnvironmentVariable("CommonProgramFiles(x86)") = "" Then
            Return "HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci"
        End If
        Return "HKEY_CURRENT_USER\Software\Nvoci"
    End Function

    Friend Function GetRegistryValue(ByVal sName As String) As String
        ' When the value is absent from the key, the default is "無" plus the name, for example
        ' "無Version" for Version.
        Return My.Computer.Registry.GetValue(KeyName(), sName, "無" & sName)
    End Function

    Private Sub SetRegistryValue(ByVal sName As String, ByVal sValue As String)
        ' Registry.SetValue creates the key if it is missing, and every value is stored as a
        ' string.
        My.Computer.Registry.SetValue(KeyName(), sName, sValue)
    End Sub

    '第一次設定尚未寫入中央伺服器時為 True
    Public Function CheckRegistry_City() As Boolean
        ' This compares against the default text built in GetRegistryValue, so changing that
        ' prefix would break this check.
        Return GetRegistryValue("WebServers").Equals("無WebServers")
    End Function

    Public Sub SetRegistry(ByVal sHost As String)
        ' This writes WebServers, the value that CheckRegistry_City tests, so after this call the
        ' first-setup check returns False.
        SetRegistryValue("WebServers", sHost)
    End Sub

    Public Sub SetRegistry_WebService(ByVal sHost As String)
        SetRegistryValue("WebService", sHost)
    End Sub

    Public Sub SetRegistry_Proxy(ByVal sProxyIP As String, ByVal sProxyPort As String)
        SetRegistryValue("ProxyIP", sProxyIP)
        SetRegistryValue("ProxyPort", sProxyPort)
    End Sub

    Public Sub SetRegistry_Version(ByVal sVersion As String)
        SetRegistryValue("Version", sVersion)
    End Sub

    Public Function GetRegistry_Version() As String
        Return GetRegistryValue("Version")
    End Function

    Public Sub SetRegistry_PAS(ByVal sPAS As String)
        SetRegistryValue("PAS", sPAS)
    End Sub

    Public Function GetRegistry_PAS() As String
        ' PAS reads the registry directly with the default "無PASVALUE" rather than "無PAS", so
        ' callers must compare against that text.
        Return My.Computer.Registry.GetValue(KeyName(), "PAS", "無PASVALUE")
    End Function

    Public Sub SetRegistry_PASName(ByVal sPASName As String)
        SetRegistryValue("PASName", sPASName)
    End Sub

    Public Function GetRegistry_PASName() As String
        Return GetRegistryValue("PASName")
    End Function

    Public Sub SetRegistry_type(ByVal sType As String)
        SetRegistryValue("type", sType)
    End Sub

    Public Function GetRegistry_type() As String
        Return GetRegistryValue("type")
    End Function
End Class
