''' <summary>
''' Form for editing the proxy host and port stored as strings under a current-user registry key,
''' using the Wow6432Node path when WOW64 reports a 64-bit system. On load, the text boxes are
''' filled from the registry, and the sentinel default returned for a missing value is shown as
''' blank. Button3 writes both boxes back and closes the form; Button2 only closes it.
''' </summary>
Public Class frmProxy
    Private regKey As Microsoft.Win32.RegistryKey
    Public Function WOW64() As Boolean
        ' The CommonProgramFiles(x86) variable is set on 64-bit Windows. When it is absent,
        ' GetEnvironmentVariable returns Nothing, which VB's <> treats as equal to "", so the
        ' result is False.
        Dim pf32 As String = Environment.GetEnvironmentVariable("CommonProgramFiles(x86)")
        Return (pf32 <> "")
    End Function

    ''' <summary>
    ''' Writes to the same key that the GetRegistry_ functions read, so the next load shows these
    ''' values. Flush is called before Close to push them to the hive.
    ''' </summary>
    Sub SetRegistry_Proxy(ByVal sProxyIP As String, ByVal sProxyPort As String)
        If WOW64() = True Then
            Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Wow6432Node\Nvoci", True)
            regKey.SetValue("ProxyIP", sProxyIP)
            regKey.SetValue("ProxyPort", sProxyPort)
            regKey.Flush()
            regKey.Close()
        Else
            Dim regKey As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("Software\Nvoci", True)
            regKey.SetValue("ProxyIP", sProxyIP)
            regKey.SetValue("ProxyPort", sProxyPort)
            regKey.Flush()
            regKey.Close()
        End If

    End Sub

    Function GetRegistry_ProxyPort()
        If WOW64() = True Then
            Dim RegValueProxyPort As String = ""
            ' GetValue returns the third argument when the value name is missing, and
            ' frmProxy_Load compares against that exact text.
            RegValueProxyPort = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "ProxyPort", "無ProxyPort")
            GetRegistry_ProxyPort = RegValueProxyPort
        Else
            Dim RegValueProxyPort As String = ""
            RegValueProxyPort = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "ProxyPort", "無ProxyPort")
            GetRegistry_ProxyPort = RegValueProxyPort
        End If
    End Function

    Function GetRegistry_ProxyIP()
        If WOW64() = True Then
            Dim RegValueProxyIP As String = ""
            RegValueProxyIP = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "ProxyIP", "無ProxyIP")
            GetRegistry_ProxyIP = RegValueProxyIP
        Else
            Dim RegValueProxyIP As String = ""
            RegValueProxyIP = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "ProxyIP", "無ProxyIP")
            GetRegistry_ProxyIP = RegValueProxyIP
        End If
    End Function
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        ' Only the sentinel texts are rejected. An empty box is not a sentinel, so blanks still
        ' reach SetRegistry_Proxy.
        If (Not edtProxyServer.Text.Equals("無ProxyIP") And Not edtport.Text.Equals("無ProxyPort")) Then
            SetRegistry_Proxy(edtProxyServer.Text, edtport.Text)
            MessageBox.Show("Proxy設定完成,請重新啟動系統。")
            Me.Close()
        Else
            MessageBox.Show("Proxy設定未輸入任何東西。")
        End If
    End Sub

    Private Sub frmProxy_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The else branch calls the getter a second time, so each value is read from the registry
        ' twice.
        If (GetRegistry_ProxyIP().Equals("無ProxyIP")) Then
            edtProxyServer.Text = ""
        Else
            edtProxyServer.Text = GetRegistry_ProxyIP()
        End If

        If (GetRegistry_ProxyPort().Equals("無ProxyPort")) Then
            edtport.Text = ""
        Else
            edtport.Text = GetRegistry_ProxyPort()
        End If

    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub
End Class
