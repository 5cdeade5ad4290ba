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
End Class
