Imports System.IO
Imports System.Reflection
Imports System.Text
Imports Xunit

Public Class WorkScreenFormsTests
    ''' <summary>
    ''' Every form of 005, 002 and 003 is made (InitializeComponent reads each image and icon from the
    ''' form's resources) and shown, its Load reading from the server stand-in, then closed.
    ''' </summary>
    <Fact>
    Public Sub EveryFormOfTheWorkScreenOpens()
        Call New CylaZa.RegistryLib().SetRegistry_WebService("127.0.0.1:" & If(Environment.GetEnvironmentVariable("NVOCI_PORT"), "18080"))
        Dim firms As New List(Of PelraRa.CLS_CLIS) From {New PelraRa.CLS_CLIS With {.CLSUNI = "A12345", .CLSNUM = "甲營造有限公司"}}
        Dim nature As New frmnvociwork.frmCLSNATURE
        For i As Integer = 1 To 14
            CallByName(nature, "Check" & i, CallType.Let, "0")
        Next
        Dim report As New FastReport.Report
        report.Load(Path.Combine(Application.StartupPath, "fsrp", "CLSWORK_ANNEX.frx"))
        Dim forms As Form() = {
            New frmnvociwork.frmnvociWork With {.WorkUSERID = "1001", .WorkUSERID_Name = "王小明", .WorkCLSUNI = "A12345",
                .CLSUNI_NAME = "甲營造有限公司", .AUTHORITY = "1", .sPAS = "7", .sVer = "1", .cd_CLS_CLIS = firms},
            New frmnvociwork.frmworklist With {.WorkCASENO = "1130001", .WORKNAME = "測試工程", .WorkSENDED = "0-未送件", .AUTHORITY = "1",
                .money_a = "1,000", .money_b = "0", .money_c = "0", .money_d = "0"},
            New frmnvociwork.frmIndexkey With {.WorkCASENO = "1130001", .WorkSENDED = "0-未送件", .AUTHORITY = "1"},
            New MELSATOR.frmMONEY With {.WorkCASENO = "1130001", .WorkSENDED = "0-未送件", .AUTHORITY = "1"},
            New CALSATIX.frmDECLARE With {.WorkUSERID = "1001", .WorkCLSUNI = "A12345", .CLSUNI_NAME = "甲營造有限公司"},
            New frmnvociwork.frmPrint, nature,
            New frmnvociwork.frmQuery With {.cd_CLS_CLIS = firms},
            New frmnvociwork.frmPreview With {.sreport = report}}
        Using dlg As New Dialogs
            For Each frm As Form In forms
                frm.Show()
                Application.DoEvents()
                Assert.True(frm.Visible, frm.Name)
                frm.Close()
            Next
            ' frmDECLARE's reminder on every open; no error message
            Assert.Equal({"電子申報者總表需填報印製上傳!!"}, dlg.Shown)
        End Using
    End Sub

    ''' <summary>
    ''' frmPrint's 總額結算表: the projects of the list file the work screen loaded go through
    ''' PrintQueryWorkALL and CLSWORK_T_ALL.frx into the preview, with the balances the code computes.
    ''' </summary>
    <Fact>
    Public Sub PrintScreen_PreviewsTheYearSummaryThroughItsReportLayout()
        Call New CylaZa.RegistryLib().SetRegistry_WebService("127.0.0.1:" & If(Environment.GetEnvironmentVariable("NVOCI_PORT"), "18080"))
        Dim sDir As String = Path.Combine(Application.StartupPath, "TempQueryDownload")
        Directory.CreateDirectory(sDir)
        ' two works in progress that count (送件中, 審查完畢) and a finished one that does not
        File.WriteAllText(Path.Combine(sDir, "all_test.txt"),
            "[{""CASENO"":""1130001"",""WORKNAME"":""第一工程"",""MONEY_A"":""1000000"",""MONEY_B"":""100000"",""MONEY_C"":""0"",""MONEY_D"":""300000"",""MON_HIST_ALL"":""50000"",""FINISHED"":""0"",""SENDED"":""1""}," &
            "{""CASENO"":""1130002"",""WORKNAME"":""第二工程"",""MONEY_A"":""2000000"",""MONEY_B"":""0"",""MONEY_C"":""0"",""MONEY_D"":""0"",""MON_HIST_ALL"":""0"",""FINISHED"":""0"",""SENDED"":""3""}," &
            "{""CASENO"":""1130003"",""WORKNAME"":""已完工程"",""MONEY_A"":""500"",""MON_HIST_ALL"":""0"",""FINISHED"":""1"",""SENDED"":""1""}]",
            Encoding.Default)
        Dim frm As New frmnvociwork.frmPrint With {.WorkCLSUNI = "A12345", .sDataFileName = "all_test"}
        frm.Controls.Find("Print_YYY", True).Single().Text = "113"
        Dim lines As New List(Of String)
        Using dlg As New Dialogs
            dlg.FormAnswer = Function(f As Form)
                                 lines.AddRange(f.Controls.OfType(Of FastReport.Preview.PreviewControl)().Single().Items.Cast(Of String)())
                                 Return DialogResult.OK
                             End Function
            GetType(frmnvociwork.frmPrint).GetMethod("Button2_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Nothing, EventArgs.Empty})
            Assert.Empty(dlg.Shown)
        End Using
        frm.Close()
        Dim text As String = String.Join(vbLf, lines)
        Assert.Contains("工程及工程變更追加減帳務總額結算表", text)
        ' 結款金額 = A + 增加預算 - B - C - D
        Assert.Contains("工程名稱：第一工程  契約金額：1050000  增加預算金額：50000  非屬營造業營業範圍之承攬金額：100000  轉交金額：0  已估驗金額：300000  結款金額：650000", text)
        Assert.Contains("工程名稱：第二工程", text)
        Assert.DoesNotContain("已完工程", text)
    End Sub
End Class
