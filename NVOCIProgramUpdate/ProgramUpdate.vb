Imports System.IO
Imports Ionic.Zip

''' <summary>
''' 程式更新: 登入畫面以 "NVOCIProgramUpdate.exe VER=版本" 啟動。等登入畫面結束後,下載
''' ProgramUpdata.zip 解壓到 TempzipProgramUpdata\,記錄新版本,再重新啟動 NVOCI_Main;
''' 重新啟動時登入畫面會把 TempzipProgramUpdata\ 併入程式資料夾。
''' </summary>
Module ProgramUpdate
    Sub Main(ByVal args() As String)
        Dim sVer As String = ""
        For Each sArg As String In args
            ' If several VER= arguments are given, the last one wins. Without any, the version
            ' written later is "".
            If sArg.StartsWith("VER=") Then sVer = sArg.Substring(4)
        Next
        Try
            For Each p As Process In Process.GetProcessesByName("NVOCI_Main")
                ' The updater waits up to 30 seconds for each running main program, then carries
                ' on even if that process is still running.
                p.WaitForExit(30000)
            Next
            Dim cWorkLib As New PelraRa.publicLib
            cWorkLib.CallWebServices_Proxy()
            Dim SystemPath As String = Application.StartupPath
            ' The archive is downloaded to the user's temp folder and deleted after extraction.
            Dim sZipFile As String = Path.Combine(Path.GetTempPath(), "ProgramUpdata.zip")
            Using oWebClient As New System.Net.WebClient
                oWebClient.DownloadFile(cWorkLib.GetProgramUpdataUrl(), sZipFile)
            End Using
            ' Entry names are decoded with Encoding.Default, the system's ANSI code page.
            Using zipFileToExtract As New ZipFile(sZipFile, System.Text.Encoding.Default)
                ' Files already in TempzipProgramUpdata are overwritten without prompting.
                zipFileToExtract.ExtractAll(Path.Combine(SystemPath, "TempzipProgramUpdata"), ExtractExistingFileAction.OverwriteSilently)
            End Using
            File.Delete(sZipFile)
            Dim cRegistryLib As New CylaZa.RegistryLib
            ' The version is recorded only after the download and extraction succeed. Any earlier
            ' exception skips both this step and the restart.
            cRegistryLib.SetRegistry_Version(sVer)
            Process.Start(Path.Combine(SystemPath, "NVOCI_Main.exe"))
        Catch ex As Exception
            MessageBox.Show("程式更新發生錯誤: " & ex.Message)
        End Try
    End Sub
End Module
