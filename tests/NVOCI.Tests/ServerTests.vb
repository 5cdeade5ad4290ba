Imports System.IO
Imports System.Net
Imports System.Text
Imports Newtonsoft.Json.Linq
Imports Xunit

''' <summary>
''' The project's libraries against the stand-in for the county's server (stubs/NvociServer), which tests/run starts
''' on NVOCI_PORT with http_proxy pointing at it.
''' </summary>
Public Class ServerTests
    Private ReadOnly sHost As String = "127.0.0.1:" & If(Environment.GetEnvironmentVariable("NVOCI_PORT"), "18080")
    Private ReadOnly cWorkLib As PelraRa.publicLib
    Private st As String = ""
    Private msg As String = ""

    Public Sub New()
        Dim cRegistryLib As New CylaZa.RegistryLib
        cRegistryLib.SetRegistry_WebService(sHost)
        cWorkLib = New PelraRa.publicLib
    End Sub

    '讀取端在表格欄位上設定寬度,表格須放在表單上;新增列關閉,如各表單
    Private Function NewGrid() As DataGridView
        Dim grid As New DataGridView With {.AllowUserToAddRows = False}
        Dim frm As New Form
        frm.Controls.Add(grid)
        Return grid
    End Function

    Private Function StoreRows(ByVal sTable As String) As JArray
        Using wc As New WebClient
            Return JArray.Parse(Encoding.UTF8.GetString(wc.DownloadData("http://" & sHost & "/stub/store/" & sTable)))
        End Using
    End Function

    '工作畫面的新增: 一筆案件經上傳通道送出,再以 getClsWork_T_IUD 存入;回傳伺服器編的案件編號
    Private Function SaveNewCase(ByVal sWorkName As String) As String
        Dim grid As DataGridView = NewGrid()
        Call New GarbeVia.QueryWork().ClearDataGrid(grid)
        Dim view As DataView = CType(grid.DataSource, DataView)
        Dim row As DataRow = view.Table.NewRow()
        row("案件編號") = "999999999999" : row("異動次數") = "0" : row("使用者帳號") = "1001" : row("營造業登記證號") = "A12345"
        row("工程名稱") = sWorkName : row("工程地點") = "臺中市西屯區" : row("契約金額") = 1000000 : row("非屬營造業營業範圍之承攬金額") = 0
        row("轉交金額") = 0 : row("已估驗金額") = 0 : row("定作人") = "王定作" : row("承造人") = "甲營造有限公司"
        row("開工日期") = "1130301" : row("預定竣工日期") = "1141231" : row("簽約日期") = "1130201" : row("工程完工總價") = 0
        row("完工狀態") = "0-施工中" : row("送件狀態") = "0-未送件" : row("GUID") = Guid.NewGuid().ToString() : row("工程性質") = "0-建築工程"
        view.Table.Rows.Add(row)
        Dim sFile As String = cWorkLib.GetDataFileName("A12345")
        Dim sCaseNo As String
        Using dlg As New Dialogs
            cWorkLib.setCLSWORK_T_JsonAndToZip(view, 0, sFile, "王小明")
            sCaseNo = cWorkLib.SetJsonDataParam3("getClsWork_T_IUD", sFile, "Ins", "1,0,0,0,0,0,0,0,0,0,0,0,0,0", st, msg)
            Assert.Empty(dlg.Shown)
        End Using
        Assert.Equal("Y", st)
        Return sCaseNo
    End Function

    Private Function ListCases() As DataView
        Dim sFile As String = cWorkLib.GetDataFileName("A12345")
        Using dlg As New Dialogs
            cWorkLib.SetJsonDataParam("getClsWork_T", sFile, st, msg, "A12345", "1001")
            Assert.Equal("Y", st)
            cWorkLib.CallZipText(sFile)
            Dim view As DataView = New GarbeVia.QueryWork().CallWebServices_CLSWork_T(NewGrid(), sFile)
            Assert.Empty(dlg.Shown)
            Return view
        End Using
    End Function

    Private Function FindCase(ByVal view As DataView, ByVal sCaseNo As String) As DataRowView
        Return view.Cast(Of DataRowView).Single(Function(r) r("案件編號").ToString() = sCaseNo)
    End Function

    <Fact>
    Public Sub Case_SavedThroughTheUploadIsListedBackWithItsNewCaseNumber()
        Dim sCaseNo As String = SaveNewCase("測試新建工程")
        Assert.NotEqual("999999999999", sCaseNo)
        Dim row As DataRowView = FindCase(ListCases(), sCaseNo)
        Assert.Equal("測試新建工程", row("工程名稱"))
        Assert.Equal("王定作", row("定作人"))
        Assert.Equal("甲營造有限公司", row("承造人"))
        Assert.Equal(1000000.0, CDbl(row("契約金額")))
        Assert.NotEqual("", row("GUID").ToString())
        Assert.Equal("1,0,0,0,0,0,0,0,0,0,0,0,0,0", cWorkLib.SetJsonDataParam1Result("getCLSWORKCLSNATURE", sCaseNo, st, msg).ToString())
    End Sub

    <Fact>
    Public Sub Declaration_MarksTheTickedCasesSentAndRefusesTheSameYearTwice()
        Dim sCaseNo As String = SaveNewCase("申報後的工程")
        Dim view As DataView = ListCases()
        view.RowFilter = "案件編號 = '" & sCaseNo & "'"
        view.Table.Columns.Add(New DataColumn("勾選", GetType(Boolean)) With {.DefaultValue = True})
        Dim sFile As String = cWorkLib.GetDataFileName("A12345")
        Using dlg As New Dialogs
            cWorkLib.setCLSVALUE_T_JsonAndToZip(New DataView(view.ToTable()), 0, sFile)
            cWorkLib.SetJsonDataParamALL("setCLSVALUE_T_I", st, msg, sFile, "A12345", "113", "1,000,000", "1131231", "0912345678", "a@example.com", "王小明")
            Assert.Empty(dlg.Shown)
        End Using
        Assert.Equal("Y", st)
        Assert.Equal("1", cWorkLib.SetJsonDataParam3Result("getCheckWork_SENDED", sCaseNo, "0", "A12345", st, msg).ToString())
        Assert.StartsWith("1", FindCase(ListCases(), sCaseNo)("送件狀態").ToString())
        cWorkLib.SetJsonDataParamALL("setCLSVALUE_T_I_0", st, msg, sFile, "A12345", "113", "1,000,000", "1131231", "", "", "王小明")
        Assert.Equal("N", st)
        Assert.Contains("違", msg)
    End Sub

    <Fact>
    Public Sub CountyList_ComesFromTheFixedCentralAddressThroughTheProxy()
        Dim cRegistryLib As New CylaZa.RegistryLib
        cRegistryLib.SetRegistry("203.0.113.55")
        Dim sList As String
        Using wc As New WebClient
            sList = Encoding.Default.GetString(wc.DownloadData(New CylaZa.FirstSetup_Lib().GetDownloadPASUrl()))
        End Using
        Dim counties As String() = sList.Split(";"c)
        Assert.Contains("7@臺中市@" & sHost, counties)
        Assert.All(counties, Sub(c) Assert.Equal(3, c.Split("@"c).Length))
    End Sub

    <Fact>
    Public Sub LoginLock_RefusesASecondLoginUntilReleased()
        Dim cFirstSetup_Lib As New CylaZa.FirstSetup_Lib
        Assert.Equal("Y", cFirstSetup_Lib.SetJsonDataParam2("SetCLSCHECK_LOCKING_I", "1001", "B23456", st, msg))
        Assert.Equal("N", cFirstSetup_Lib.SetJsonDataParam2("SetCLSCHECK_LOCKING_I", "1001", "B23456", st, msg))
        cWorkLib.SetJsonDataParam2("getCLSCHECK_LOCKING_S", "1001", "B23456", st, msg)
        Assert.Equal("N", st)
        cWorkLib.SetJsonDataParam2("SetCLSCHECK_LOCKING_D", "1001", "B23456", st, msg)
        cWorkLib.SetJsonDataParam2("getCLSCHECK_LOCKING_S", "1001", "B23456", st, msg)
        Assert.Equal("Y", st)
    End Sub

    <Fact>
    Public Sub WorkList_SavedLinesSetTheEstimatedAmountAndTheInvoiceState()
        Dim sCaseNo As String = SaveNewCase("估驗工程")
        Dim grid As DataGridView = NewGrid()
        Dim cQuery As New GarbeVia.QueryCLSWORKLIST_T
        cQuery.ClearDataGrid(grid)
        Dim view As DataView = CType(grid.DataSource, DataView)
        view.Table.Rows.Add("1", "11303", 150000, "AB12345678", sCaseNo, "0-未送件", "", "")
        view.Table.Rows.Add("2", "11304", 50000, "AB12345679", sCaseNo, "0-未送件", "", "")
        Dim sInvoice As String = Path.Combine(Application.StartupPath, "invoice.pdf")
        File.WriteAllText(sInvoice, "發票影像")
        Dim sFile As String = cWorkLib.GetDataFileName(sCaseNo)
        Using dlg As New Dialogs
            cWorkLib.setCLSWORKLIST_T_JsonAndToZip(view, 0, sFile, "王小明")
            cWorkLib.SetJsonDataParam2("getClsWorkList_T_IUD", sFile, sCaseNo, st, msg)
            Assert.Equal("Y", st)
            Assert.Equal("200000", cWorkLib.SetJsonDataParam4("SetUpdCLSWORK_T", "200000", sCaseNo, "0", "1001", st, msg).ToString())
            Assert.Equal("", cWorkLib.setUploadFile_nodejs(sInvoice, sCaseNo & "_AB12345678", "前端發票", "TICKET"))
            sFile = cWorkLib.GetDataFileName(sCaseNo)
            cWorkLib.SetJsonDataParam2("getClsWorkList_T_Q", sFile, sCaseNo, st, msg)
            cWorkLib.CallZipText(sFile)
            view = cQuery.CallWebServices_CLSWORKLIST_T(grid, sFile)
            Assert.Empty(dlg.Shown)
        End Using
        Assert.Equal({"AB12345678", "AB12345679"}, view.Cast(Of DataRowView).Select(Function(r) r("統一發票號碼").ToString()))
        Assert.Equal({"OK", ""}, view.Cast(Of DataRowView).Select(Function(r) r("發票上傳狀態").ToString()))
        Assert.Equal(200000.0, CDbl(FindCase(ListCases(), sCaseNo)("已估驗金額")))
        Assert.Equal("2_1", cWorkLib.SetJsonDataParam1Result("getCheckBDMLISTCount", sCaseNo, st, msg).ToString())
        Dim stored As JObject = StoreRows("FILES").Cast(Of JObject).Last()
        Assert.Equal(sCaseNo & "_AB12345678", stored("INDEX_KEY").ToString())
        Assert.Equal("invoice.pdf", stored("FILENAME").ToString())
    End Sub

    <Fact>
    Public Sub BudgetHistory_SavedChangesSetTheCaseBudgetIncrease()
        Dim sCaseNo As String = SaveNewCase("追加減工程")
        Dim grid As DataGridView = NewGrid()
        Dim cQuery As New GarbeVia.QueryCLSMON_HIST
        cQuery.ClearDataGrid(grid)
        Dim view As DataView = CType(grid.DataSource, DataView)
        view.Table.Rows.Add("1", 300000, "0-追加", sCaseNo)
        view.Table.Rows.Add("2", 50000, "1-追減", sCaseNo)
        Dim sFile As String = cWorkLib.GetDataFileName(sCaseNo)
        Using dlg As New Dialogs
            cWorkLib.setCLSMON_HIST_JsonAndToZip(view, 0, sFile, "王小明")
            cWorkLib.SetJsonDataParam2("getClsmon_Hist_IUD", sFile, sCaseNo, st, msg)
            Assert.Equal("Y", st)
            Assert.Equal("250000", cWorkLib.SetJsonDataParam4("SetUpdCLSWORK_T_MON_HIST_ALL", "250000", sCaseNo, "0", "1001", st, msg).ToString())
            sFile = cWorkLib.GetDataFileName(sCaseNo)
            cWorkLib.SetJsonDataParam2("getClsmon_Hist_Q", sFile, sCaseNo, st, msg)
            cWorkLib.CallZipText(sFile)
            view = cQuery.CallWebServices_CLSMON_HIST(grid, sFile)
            Assert.Empty(dlg.Shown)
        End Using
        Assert.Equal({"0-追加", "1-追減"}, view.Cast(Of DataRowView).Select(Function(r) r("增減情形").ToString()))
        Assert.Equal("250000", FindCase(ListCases(), sCaseNo)("增加預算金額").ToString())
    End Sub

    <Fact>
    Public Sub Licences_SavedRowsReplaceTheCaseLicences()
        Dim sCaseNo As String = SaveNewCase("執照工程")
        Dim grid As DataGridView = NewGrid()
        Dim cQuery As New GarbeVia.QueryCLSWORKINDEXKEY
        cQuery.ClearDataGrid(grid)
        Dim view As DataView = CType(grid.DataSource, DataView)
        view.Table.Rows.Add("1", "(113)中工建字第00123號", "113", "0", "00123", "1130301", "1141231", "", "I40113100123", "", "", sCaseNo, "7")
        view.Table.Rows.Add("2", "(113)中工建字第00124號", "113", "0", "00124", "", "", "", "I40113100124", "", "", sCaseNo, "7")
        Dim sFile As String = cWorkLib.GetDataFileName(sCaseNo)
        Using dlg As New Dialogs
            cWorkLib.setCLSWORKINDEXKEY_JsonAndToZip(view, 0, sFile, "王小明", 0, 7)
            cWorkLib.SetJsonDataParam2("getCLSWORKINDEXKEY_IUD", sFile, sCaseNo, st, msg)
            Assert.Equal("Y", st)
            view.Delete(0)
            sFile = cWorkLib.GetDataFileName(sCaseNo)
            cWorkLib.setCLSWORKINDEXKEY_JsonAndToZip(view, 0, sFile, "王小明", 0, 7)
            cWorkLib.SetJsonDataParam2("getCLSWORKINDEXKEY_IUD", sFile, sCaseNo, st, msg)
            sFile = cWorkLib.GetDataFileName(sCaseNo)
            cWorkLib.SetJsonDataParam2("getCLSWORKINDEXKEY_Q", sFile, sCaseNo, st, msg)
            cWorkLib.CallZipText(sFile)
            view = cQuery.CallWebServices_CLSWORKINDEXKEY(grid, sFile)
            Assert.Empty(dlg.Shown)
        End Using
        Assert.Equal("(113)中工建字第00124號", view.Cast(Of DataRowView).Single()("執照號碼中文"))
        Assert.Equal("(113)中工建字第00123號", cWorkLib.SetJsonDataParam5Result("getOracleBM_BASE", "113", "1", "00123", "I40", "", st, msg).ToString().Split(","c)(3))
    End Sub
End Class
