Imports System.IO
Imports Microsoft.Win32
Imports Xunit

Public Class ProgramUpdateTests
    ''' <summary>
    ''' A newer version on the server: the login form starts NVOCIProgramUpdate.exe and closes; the updater
    ''' stages ProgramUpdata.zip, records the version and starts NVOCI_Main again, whose start merges the
    ''' staged files into the program folder.
    ''' </summary>
    <Fact>
    Public Sub NewerServerVersion_UpdatesTheProgramFolderAndTheRecordedVersion()
        Registry.CurrentUser.DeleteSubKeyTree("Software\Nvoci", False)
        Dim cRegistryLib As New CylaZa.RegistryLib
        cRegistryLib.SetRegistry("203.0.113.55")
        cRegistryLib.SetRegistry_WebService("203.0.113.55")
        cRegistryLib.SetRegistry_Version("20230101.34")
        ' Mono writes HKCU to disk a few seconds later; the updater and the restarted program read it at once
        Registry.CurrentUser.OpenSubKey("Software\Nvoci", True).Flush()
        Dim sUpdate As String = Path.GetFullPath(Path.Combine(Application.StartupPath, "..", "..", "..", "..", "..", "stubs", "NvociServer", "ProgramUpdata", "README.txt"))
        Dim sUpdated As String = Path.Combine(Application.StartupPath, "README.txt")
        File.Delete(sUpdated)
        If Directory.Exists(Path.Combine(Application.StartupPath, "TempzipProgramUpdata")) Then Directory.Delete(Path.Combine(Application.StartupPath, "TempzipProgramUpdata"), True)
        Dim st As String = "", msg As String = ""
        Dim sServerVersion As String = New PelraRa.publicLib().SetJsonDataParam1Result("getNOVCIVersion", "1", st, msg)
        Try
            Using dlg As New Dialogs
                Dim main As New NVOCI_Main.frmnvocimain
                main.Show()
                Assert.True(main.IsDisposed)
                Assert.Empty(dlg.Shown)
            End Using
            Dim deadline As Date = Now.AddSeconds(60)
            While Not File.Exists(sUpdated) AndAlso Now < deadline
                Threading.Thread.Sleep(200)
            End While
            Assert.Equal(File.ReadAllText(sUpdate), File.ReadAllText(sUpdated))
            ' read from Mono's registry files: this process keeps the values it loaded before the updater wrote
            Dim values As XElement = XElement.Load(Path.Combine(Environment.GetEnvironmentVariable("HOME"), ".mono", "registry", "CurrentUser", "software", "nvoci", "values.xml"))
            Assert.Equal(sServerVersion, values.Elements("value").Single(Function(v) v.@name = "Version").Value)
        Finally
            ' the restarted program: under Mono its process is named after the runtime, so find it by its command line
            Dim sExe As String = Path.Combine(Application.StartupPath, "NVOCI_Main.exe")
            For Each p As Process In Process.GetProcesses()
                Try
                    If File.ReadAllText("/proc/" & p.Id & "/cmdline").Contains(sExe) Then p.Kill()
                Catch ex As Exception When TypeOf ex Is IOException OrElse TypeOf ex Is UnauthorizedAccessException
                End Try
            Next
            File.Delete(sUpdated)
        End Try
    End Sub
End Class
