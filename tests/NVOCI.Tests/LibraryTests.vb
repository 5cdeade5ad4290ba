Imports System.IO
Imports System.Text
Imports Xunit

Public Class LibraryTests
    <Fact>
    Public Sub QueryWork_TurnsTheDownloadedListIntoGridRowsWithStatusLabels()
        Dim sDir As String = Path.Combine(Application.StartupPath, "TempQueryDownload")
        Directory.CreateDirectory(sDir)
        File.WriteAllText(Path.Combine(sDir, "qw_test.txt"),
            "[{""CASENO"":""1130001"",""CLSUNI"":""A12345"",""WORKNAME"":""測試工程"",""MONEY_A"":""1000"",""MONEY_B"":""0"",""MONEY_C"":""0"",""MONEY_D"":""200"",""p01_NAME"":""定作人甲"",""p04_NAME"":""承造人乙"",""PRICE"":""0"",""FINISHED"":""1"",""SENDED"":""3"",""Guid"":""g-1"",""MON_HIST_ALL"":""50""}]",
            Encoding.Default)
        Dim view As DataView
        Using dlg As New Dialogs
            Dim grid As New DataGridView
            Dim frm As New Form
            frm.Controls.Add(grid)
            view = New GarbeVia.QueryWork().CallWebServices_CLSWork_T(grid, "qw_test")
            Assert.Empty(dlg.Shown)
        End Using
        Assert.Equal(1, view.Count)
        Dim row As DataRowView = view(0)
        Assert.Equal("1130001", row("案件編號"))
        Assert.Equal("定作人甲", row("定作人"))
        Assert.StartsWith("1", row("完工狀態").ToString())
        Assert.StartsWith("3", row("送件狀態").ToString())
    End Sub

    <Fact>
    Public Sub RegistryLib_StoresTheCountyAndReadsNoneWhenAbsent()
        Dim cRegistryLib As New CylaZa.RegistryLib
        Microsoft.Win32.Registry.CurrentUser.CreateSubKey("Software\Nvoci").DeleteValue("PAS", False)
        Assert.Equal("無PASVALUE", cRegistryLib.GetRegistry_PAS())
        cRegistryLib.SetRegistry_PAS("7")
        Assert.Equal("7", cRegistryLib.GetRegistry_PAS())
    End Sub
End Class
