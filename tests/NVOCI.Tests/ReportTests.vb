Imports System.IO
Imports System.Net
Imports System.Reflection
Imports System.Text
Imports Newtonsoft.Json.Linq
Imports Xunit

''' <summary>
''' The reports, the signed-summary upload, the attachment pages and the help page, run from the work screen as the
''' login form opens it, against the stand-in server (tests/run starts it) and the FastReport stand-in. Cases are
''' seeded through the program's own library, as the work screen's sub-forms save them.
''' </summary>
Public Class ReportTests
    Private ReadOnly sHost As String = "127.0.0.1:" & If(Environment.GetEnvironmentVariable("NVOCI_PORT"), "18080")
    Private ReadOnly cWorkLib As PelraRa.publicLib
    Private st As String = ""
    Private msg As String = ""

    Public Sub New()
        Dim cRegistryLib As New CylaZa.RegistryLib
        cRegistryLib.SetRegistry_WebService(sHost)
        cWorkLib = New PelraRa.publicLib
    End Sub

    '各 Query 類別的空表 (表格須放在表單上)
    Private Function NewView(ByVal cQuery As Object) As DataView
        Dim grid As New DataGridView With {.AllowUserToAddRows = False}
        Dim frm As New Form
        frm.Controls.Add(grid)
        cQuery.ClearDataGrid(grid)
        Return CType(grid.DataSource, DataView)
    End Function

    '新增案件 (上傳通道 + getClsWork_T_IUD);回傳伺服器編的案件編號
    Private Function SaveCase(ByVal sCLSUNI As String, ByVal sName As String, ByVal dA As Double, ByVal dB As Double, ByVal dC As Double) As String
        Dim view As DataView = NewView(New GarbeVia.QueryWork)
        Dim row As DataRow = view.Table.NewRow()
        row("案件編號") = "999999999999" : row("異動次數") = "0" : row("使用者帳號") = "1001" : row("營造業登記證號") = sCLSUNI
        row("工程名稱") = sName : row("工程地點") = "臺中市西屯區" : row("契約金額") = dA : row("非屬營造業營業範圍之承攬金額") = dB
        row("轉交金額") = dC : row("已估驗金額") = 0 : row("定作人") = "王定作" : row("承造人") = "甲營造有限公司" : row("設計人") = "李設計"
        row("開工日期") = "1130301" : row("預定竣工日期") = "1141231" : row("簽約日期") = "1130201" : row("工程完工總價") = 0
        row("承攬工程手冊頁數") = "12" : row("表之附冊別") = "1" : row("完工狀態") = "0-施工中" : row("送件狀態") = "0-未送件"
        row("GUID") = Guid.NewGuid().ToString() : row("工程性質") = "0-建築工程"
        view.Table.Rows.Add(row)
        Dim sFile As String = cWorkLib.GetDataFileName(sCLSUNI)
        cWorkLib.setCLSWORK_T_JsonAndToZip(view, 0, sFile, "王小明")
        Dim sCaseNo As String = cWorkLib.SetJsonDataParam3("getClsWork_T_IUD", sFile, "Ins", "1,0,1,0,0,0,0,0,0,0,0,0,1,0", st, msg)
        Assert.Equal("Y", st)
        Return sCaseNo
    End Function

    '估驗明細 {序號, 年月, 金額, 發票, 送件狀態},伺服器再重算已估驗金額 (如 frmworklist 儲存)
    Private Sub SaveWorkList(ByVal sCaseNo As String, ByVal lines As Object()())
        Dim view As DataView = NewView(New GarbeVia.QueryCLSWORKLIST_T)
        For Each l As Object() In lines
            view.Table.Rows.Add(l(0), l(1), l(2), l(3), sCaseNo, l(4), "", "")
        Next
        Dim sFile As String = cWorkLib.GetDataFileName(sCaseNo)
        cWorkLib.setCLSWORKLIST_T_JsonAndToZip(view, 0, sFile, "王小明")
        cWorkLib.SetJsonDataParam2("getClsWorkList_T_IUD", sFile, sCaseNo, st, msg)
        Assert.Equal("Y", st)
        cWorkLib.SetJsonDataParam4("SetUpdCLSWORK_T", "0", sCaseNo, "0", "1001", st, msg)
    End Sub

    '預算追加一次、追減一次 (如 frmMONEY 儲存)
    Private Sub SaveBudget(ByVal sCaseNo As String, ByVal dUp As Double, ByVal dDown As Double)
        Dim view As DataView = NewView(New GarbeVia.QueryCLSMON_HIST)
        view.Table.Rows.Add("1", dUp, "0-追加", sCaseNo)
        view.Table.Rows.Add("2", dDown, "1-追減", sCaseNo)
        Dim sFile As String = cWorkLib.GetDataFileName(sCaseNo)
        cWorkLib.setCLSMON_HIST_JsonAndToZip(view, 0, sFile, "王小明")
        cWorkLib.SetJsonDataParam2("getClsmon_Hist_IUD", sFile, sCaseNo, st, msg)
        Assert.Equal("Y", st)
        cWorkLib.SetJsonDataParam4("SetUpdCLSWORK_T_MON_HIST_ALL", "0", sCaseNo, "0", "1001", st, msg)
    End Sub

    '兩張建造執照 (如 frmIndexkey 儲存)
    Private Sub SaveLicences(ByVal sCaseNo As String)
        Dim view As DataView = NewView(New GarbeVia.QueryCLSWORKINDEXKEY)
        view.Table.Rows.Add("1", "(113)中工建字第00123號", "113", "0", "00123", "1130301", "1141231", "", "I40113100123", "", "", sCaseNo, "7")
        view.Table.Rows.Add("2", "(113)中工建字第00124號", "113", "0", "00124", "1130415", "1150630", "", "I40113100124", "", "", sCaseNo, "7")
        Dim sFile As String = cWorkLib.GetDataFileName(sCaseNo)
        cWorkLib.setCLSWORKINDEXKEY_JsonAndToZip(view, 0, sFile, "王小明", 0, 7)
        cWorkLib.SetJsonDataParam2("getCLSWORKINDEXKEY_IUD", sFile, sCaseNo, st, msg)
        Assert.Equal("Y", st)
    End Sub

    '113 年度申報這些案件 (如 frmDECLARE):案件改為送件中,並存下淨值與結算日期
    Private Sub DeclareYear(ByVal sCLSUNI As String, ByVal sCaseNos As String())
        Dim sFile As String = cWorkLib.GetDataFileName(sCLSUNI)
        cWorkLib.SetJsonDataParam("getClsWork_T", sFile, st, msg, sCLSUNI, "1001")
        cWorkLib.CallZipText(sFile)
        Dim grid As New DataGridView
        Call New Form().Controls.Add(grid)
        Dim view As DataView = New GarbeVia.QueryWork().CallWebServices_CLSWork_T(grid, sFile)
        view.RowFilter = "案件編號 IN ('" & String.Join("','", sCaseNos) & "')"
        view.Table.Columns.Add(New DataColumn("勾選", GetType(Boolean)) With {.DefaultValue = True})
        sFile = cWorkLib.GetDataFileName(sCLSUNI)
        cWorkLib.setCLSVALUE_T_JsonAndToZip(New DataView(view.ToTable()), 0, sFile)
        cWorkLib.SetJsonDataParamALL("setCLSVALUE_T_I", st, msg, sFile, sCLSUNI, "113", "2,000,000", "1130531", "0912345678", "a@example.com", "王小明")
        Assert.Equal("Y", st)
    End Sub

    '登入後的工作畫面,屬性如登入畫面所設
    Private Function OpenWorkScreen(ByVal sCLSUNI As String, ByVal sCLSUNI_NAME As String) As frmnvociwork.frmnvociWork
        Dim firms As New List(Of PelraRa.CLS_CLIS)
        cWorkLib.SetJsonDataParam1_data("list/Whitelist/CLS/1001?type=0", st, msg, firms)
        Dim frm As New frmnvociwork.frmnvociWork With {.WorkUSERID = "1001", .WorkUSERID_Name = "王小明", .WorkCLSUNI = sCLSUNI,
            .CLSUNI_NAME = sCLSUNI_NAME, .PAS_NAME = "臺中市", .sPAS = "7", .AUTHORITY = "1", .sLonginType = "營造廠",
            .cd_CLS_CLIS = firms, .sVer = "20240101.35"}
        frm.Show()
        Application.DoEvents()
        Return frm
    End Function

    Private Shared Function Ctl(Of T As Control)(ByVal frm As Control, ByVal sName As String) As T
        Return CType(frm.Controls.Find(sName, True).Single(), T)
    End Function

    '在清單上點選該案件
    Private Shared Sub SelectCase(ByVal frm As Form, ByVal sCaseNo As String)
        Dim grid As DataGridView = Ctl(Of DataGridView)(frm, "DataGridView1")
        grid.CurrentCell = grid.Rows.Cast(Of DataGridViewRow).Single(Function(r) CType(r.DataBoundItem, DataRowView)("案件編號").ToString() = sCaseNo).Cells(6)
        Application.DoEvents()
        Assert.Equal(sCaseNo, Ctl(Of TextBox)(frm, "EdtCASENO").Text)
    End Sub

    '按鈕:看得見的以 PerformClick,版面隱藏的呼叫其 Click 處理常式
    Private Shared Sub Click(ByVal frm As Form, ByVal sButton As String)
        Dim btn As Button = Ctl(Of Button)(frm, sButton)
        If btn.Visible Then
            btn.PerformClick()
        Else
            frm.GetType().GetMethod(sButton & "_Click", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {btn, EventArgs.Empty})
        End If
    End Sub

    ''' <summary>
    ''' Answers the forms a print job opens: on the print screen it presses one button (after Prepare), then closes
    ''' the screen when that job is over; a file dialog is accepted; a report preview has the tables registered into
    ''' the report and the preview's text kept, and is closed.
    ''' </summary>
    Private Class PrintRun
        Public Button As String
        Public Prepare As Action(Of frmnvociwork.frmPrint)
        Public Names As String() = {}
        Public ReadOnly Tables As New Dictionary(Of String, DataTable)
        Public Text As String = ""
        Private clicked, finished As Boolean

        Public Function Answer(ByVal f As Form) As DialogResult
            If TypeOf f Is frmnvociwork.frmPreview Then
                Dim rpt As FastReport.Report = CType(f, frmnvociwork.frmPreview).sreport
                For Each sName As String In Names
                    If rpt.GetDataSource(sName) IsNot Nothing AndAlso rpt.GetDataSource(sName).Enabled Then Tables(sName) = rpt.GetDataSource(sName).Table.Copy()
                Next
                Text = String.Join(vbLf, f.Controls.OfType(Of FastReport.Preview.PreviewControl)().Single().Items.Cast(Of String)())
                Return DialogResult.OK
            ElseIf TypeOf f Is frmnvociwork.frmPrint Then
                If Not clicked Then
                    clicked = True
                    Dim frm As frmnvociwork.frmPrint = CType(f, frmnvociwork.frmPrint)
                    If Prepare IsNot Nothing Then Prepare(frm)
                    f.BeginInvoke(New Action(Sub()
                                                 Try
                                                     ReportTests.Click(frm, Button)
                                                 Finally
                                                     finished = True
                                                 End Try
                                             End Sub))
                ElseIf finished Then
                    Return DialogResult.Cancel
                End If
            ElseIf f.AcceptButton IsNot Nothing Then
                CType(f.AcceptButton, Button).PerformClick()
            End If
            Return DialogResult.None
        End Function
    End Class

    Private Function StoreRows(ByVal sTable As String) As JArray
        Using wc As New WebClient
            Return JArray.Parse(Encoding.UTF8.GetString(wc.DownloadData("http://" & sHost & "/stub/store/" & sTable)))
        End Using
    End Function

    Private Shared Function Column(ByVal t As DataTable, ByVal sName As String) As String()
        Return t.Rows.Cast(Of DataRow).Select(Function(r) r(sName).ToString()).ToArray()
    End Function

    <Fact>
    Public Sub YearSummary_SumsTheDeclaredCasesOfTheYearWithTheirBudgetChanges()
        Dim run As New PrintRun With {.Button = "Button2", .Names = {"CLSWORK_T_ALL"},
            .Prepare = Sub(p) Ctl(Of TextBox)(p, "Print_YYY").Text = "113"}
        Using dlg As New Dialogs
            Dim sCase1 As String = SaveCase("D45678", "總額工程一", 1000000, 100000, 50000)
            SaveBudget(sCase1, 300000, 50000)
            SaveWorkList(sCase1, {New Object() {"1", "11303", 150000, "CD12345678", "0-未送件"}, New Object() {"2", "11304", 50000, "CD12345679", "0-未送件"}})
            Dim sCase2 As String = SaveCase("D45678", "總額工程二", 500000, 0, 0)
            SaveCase("D45678", "未申報工程", 700000, 0, 0)
            DeclareYear("D45678", {sCase1, sCase2})
            Dim frm As frmnvociwork.frmnvociWork = OpenWorkScreen("D45678", "丁營造有限公司")
            dlg.FormAnswer = AddressOf run.Answer
            Ctl(Of Button)(frm, "ButPrint").PerformClick()
            frm.Close()
            Assert.Empty(dlg.Shown)
        End Using
        Dim t As DataTable = run.Tables("CLSWORK_T_ALL")
        Assert.Equal({"總額工程一", "總額工程二"}, Column(t, "工程名稱"))
        Assert.Equal({"1250000", "500000"}, Column(t, "契約金額"))
        Assert.Equal({"250000", "0"}, Column(t, "增加預算金額"))
        Assert.Equal({"200000", "0"}, Column(t, "已估驗金額"))
        Assert.Equal({"900000", "500000"}, Column(t, "結款金額"))
        Assert.Equal({"1750000", "1750000"}, Column(t, "合計A"))
        Assert.Equal("1400000", t.Rows(1)("合計E").ToString())
        Assert.Equal("(1  P.12)", t.Rows(0)("承攬工程手冊頁數").ToString())
        Dim last As DataRow = t.Rows(1)
        Assert.Equal({"113", "1400000", "2000000", "40000000", "113年05月31日"},
                     {last("申報年度").ToString(), last("結餘金額累計").ToString(), last("淨值").ToString(), last("營造業可承攬總額").ToString(), last("結算日期").ToString()})
        Assert.Contains("工程及工程變更追加減帳務總額結算表", run.Text)
        Assert.Contains("工程名稱：總額工程一  契約金額：1250000", run.Text)
        Assert.Contains("營造業可承攬總額：40000000", run.Text)
        Assert.DoesNotContain("未申報工程", run.Text)
    End Sub

    <Fact>
    Public Sub SignedSummary_UploadsThePickedPdfUnderTheFirm()
        Dim sPdf As String = Path.Combine(Path.GetTempPath(), "signed_summary.PDF")
        File.WriteAllText(sPdf, "%PDF-1.4 簽章之總額結算表")
        Dim run As New PrintRun With {.Button = "Button6",
            .Prepare = Sub(p) CType(GetType(frmnvociwork.frmPrint).GetProperty("OpenFileDialog1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(p), OpenFileDialog).FileName = sPdf}
        Using dlg As New Dialogs
            Dim frm As frmnvociwork.frmnvociWork = OpenWorkScreen("A12345", "甲營造有限公司")
            dlg.FormAnswer = AddressOf run.Answer
            Ctl(Of Button)(frm, "ButPrint").PerformClick()
            frm.Close()
            Assert.Equal({"承攬總額結算表檔案上傳成功!!"}, dlg.Shown)
        End Using
        Dim stored As JObject = StoreRows("FILES").Cast(Of JObject).Last()
        Assert.Equal({"UploadAction2", "A12345", "前總額結算", "signed_summary.PDF"},
                     {stored("KIND").ToString(), stored("INDEX_KEY").ToString(), stored("OP_USER").ToString(), stored("FILENAME").ToString()})
        Using wc As New WebClient
            Assert.Equal(File.ReadAllBytes(sPdf), wc.DownloadData("http://" & sHost & "/stub/files/" & stored("No").ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub CaseAccountReport_ShowsTheCaseWithItsNaturesRegistrationAndLicences()
        Dim run As New PrintRun With {.Button = "Button1", .Names = {"CLSWORK_T", "CLSWORK_T_CLSWORKINDEXKEY"}}
        Using dlg As New Dialogs
            Dim sCaseNo As String = SaveCase("B23456", "明細表工程", 3000000, 300000, 0)
            SaveBudget(sCaseNo, 500000, 100000)
            SaveLicences(sCaseNo)
            Dim frm As frmnvociwork.frmnvociWork = OpenWorkScreen("B23456", "乙營造股份有限公司")
            SelectCase(frm, sCaseNo)
            dlg.FormAnswer = AddressOf run.Answer
            Ctl(Of Button)(frm, "ButPrint").PerformClick()
            frm.Close()
            Assert.Empty(dlg.Shown)
        End Using
        Dim t As DataRow = run.Tables("CLSWORK_T").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"明細表工程", "( 登記證號 : 府工營字第B23456號 )", "建築工程，鋼構工程，防水工程", "113年02月01日"},
                     {t("工程名稱").ToString(), t("登記證號中文").ToString(), t("工程性質").ToString(), t("簽約日期").ToString()})
        Assert.Equal({"3000000", "300000", "400000", "2700000"},
                     {t("契約金額").ToString(), t("非屬營造業營業範圍之承攬金額").ToString(), t("增加預算金額").ToString(), t("結款金額").ToString()})
        Dim k As DataRow = run.Tables("CLSWORK_T_CLSWORKINDEXKEY").Rows.Cast(Of DataRow).Single()
        Assert.Equal("(113)中工建字第00123號，(113)中工建字第00124號", k("建造執照中文").ToString())
        Assert.Equal("113年03月01日，113年04月15日", k("開工日期").ToString())
        Assert.Contains("工程暨變更追加減帳務明細表", run.Text)
        Assert.Contains("( 登記證號 : 府工營字第B23456號 )", run.Text)
        Assert.Contains("預定竣工日期：114年12月31日，115年06月30日", run.Text)
    End Sub

    <Fact>
    Public Sub AccountDetails_WorkScreen_RunsTheBalanceDownTheCaseLinesWithBudgetAndLicences()
        Dim run As New PrintRun With {.Names = {"CLSWORK_T_Details", "CLSWORK_T_DetailsMONEY", "CLSWORKINDEXKEY_Q"}}
        Using dlg As New Dialogs
            Dim sCaseNo As String = SaveCase("A12345", "帳務明細工程", 2000000, 200000, 100000)
            SaveBudget(sCaseNo, 300000, 50000)
            SaveWorkList(sCaseNo, {New Object() {"1", "11303", 400000, "AB22345678", "0-未送件"}, New Object() {"2", "11305", 250000, "AB22345679", "0-未送件"}})
            SaveLicences(sCaseNo)
            Dim frm As frmnvociwork.frmnvociWork = OpenWorkScreen("A12345", "甲營造有限公司")
            SelectCase(frm, sCaseNo)
            dlg.FormAnswer = AddressOf run.Answer
            Ctl(Of Button)(frm, "Button13").PerformClick()
            frm.Close()
            Assert.Empty(dlg.Shown)
        End Using
        Dim d As DataTable = run.Tables("CLSWORK_T_Details")
        Assert.Equal({"0", "400000", "250000"}, Column(d, "估驗金額"))
        Assert.Equal({"", "113年03月", "113年05月"}, Column(d, "估驗日期"))
        Assert.Equal({"0", "1550000", "1300000"}, Column(d, "未估驗金額"))
        Assert.All(Column(d, "已估驗金額"), Sub(x) Assert.Equal("650000", x))
        Assert.All(Column(d, "ABC金額"), Sub(x) Assert.Equal("1950000", x))
        Dim m As DataTable = run.Tables("CLSWORK_T_DetailsMONEY")
        Assert.Equal({"第 1 次追加", "第 2 次追減", "預算追加減合計", "變更後契約金額"}, Column(m, "SEQ"))
        Assert.Equal({"300000", "50000", "250000", "2250000"}, Column(m, "MONEY"))
        Dim k As DataTable = run.Tables("CLSWORKINDEXKEY_Q")
        Assert.Equal({"113年03月01日", "113年04月15日"}, Column(k, "COMMENCE_DATE"))
        Assert.Equal({"114年12月31日", "115年06月30日"}, Column(k, "PRE_COMPLETE_DATE"))
        Assert.Contains("營造承攬工程帳務明細表", run.Text)
        Assert.Contains("MONTYPE：追加  MONEY：300000", run.Text)
        Assert.Contains("估驗金額：250000  統一發票號碼：AB22345679", run.Text)
    End Sub

    <Fact>
    Public Sub AccountDetails_PrintScreen_TakesTheRecognisedLinesOffAndUsesTheNoBudgetLayout()
        Dim run As New PrintRun With {.Button = "Button3", .Names = {"CLSWORK_T_Details", "CLSWORK_T_DetailsMONEY", "CLSWORKINDEXKEY_Q"}}
        Using dlg As New Dialogs
            Dim sCaseNo As String = SaveCase("A12345", "已認列工程", 1000000, 0, 0)
            SaveWorkList(sCaseNo, {New Object() {"1", "11201", 100000, "EF12345678", "2-已鎖定"}, New Object() {"2", "11303", 300000, "EF12345679", "0-未送件"}})
            Dim frm As frmnvociwork.frmnvociWork = OpenWorkScreen("A12345", "甲營造有限公司")
            SelectCase(frm, sCaseNo)
            dlg.FormAnswer = AddressOf run.Answer
            Ctl(Of Button)(frm, "ButPrint").PerformClick()
            frm.Close()
            Assert.Empty(dlg.Shown)
        End Using
        Dim d As DataTable = run.Tables("CLSWORK_T_Details")
        Assert.Equal({"", "EF12345679"}, Column(d, "統一發票號碼"))
        Assert.Equal({"100000", "600000"}, Column(d, "未估驗金額"))
        Assert.All(Column(d, "計算已認列金額"), Sub(x) Assert.Equal("100000", x))
        Assert.Empty(run.Tables("CLSWORK_T_DetailsMONEY").Rows)
        Assert.Equal({"未開工"}, Column(run.Tables("CLSWORKINDEXKEY_Q"), "COMMENCE_DATE"))
        Assert.DoesNotContain("MONTYPE", run.Text)
        Assert.Contains("序號：1  估驗日期：113年03月  估驗金額：300000", run.Text)
    End Sub

    <Fact>
    Public Sub AnnexReport_ShowsTheSelectedCaseOfTheList()
        Dim run As New PrintRun With {.Button = "Button4", .Names = {"CLSWORK_ANNEX"}}
        Dim sCaseNo As String
        Using dlg As New Dialogs
            sCaseNo = SaveCase("A12345", "展期工程", 1800000, 0, 0)
            Dim frm As frmnvociwork.frmnvociWork = OpenWorkScreen("A12345", "甲營造有限公司")
            SelectCase(frm, sCaseNo)
            dlg.FormAnswer = AddressOf run.Answer
            Ctl(Of Button)(frm, "ButPrint").PerformClick()
            frm.Close()
            Assert.Empty(dlg.Shown)
        End Using
        Dim a As DataRow = run.Tables("CLSWORK_ANNEX").Rows.Cast(Of DataRow).Single()
        Assert.Equal({sCaseNo, "展期工程", "王定作", "113年03月01日", "114年12月31日", "1800000"},
                     {a("案件編號").ToString(), a("工程名稱").ToString(), a("定作人").ToString(), a("開工日期").ToString(), a("預定竣工日期").ToString(), a("契約金額").ToString()})
        Assert.Contains("工程管理系統暨展期一覽及記錄表", run.Text)
        Assert.Contains("工程名稱：展期工程", run.Text)
    End Sub

    <Fact>
    Public Sub AttachmentPages_OpenWithATokenTheServerIssued()
        Dim browser As New Browser
        Using dlg As New Dialogs
            Dim sCaseNo As String = SaveCase("A12345", "附件工程", 100000, 0, 0)
            Dim frm As frmnvociwork.frmnvociWork = OpenWorkScreen("A12345", "甲營造有限公司")
            SelectCase(frm, sCaseNo)
            For Each sButton As String In {"Button11", "Button12", "Button2"}
                Ctl(Of Button)(frm, sButton).PerformClick()
            Next
            frm.Close()
            Assert.Empty(dlg.Shown)
            Dim opened As String() = browser.Opened(3)
            Dim b64 = Function(s As String) Web.HttpUtility.UrlEncode(Convert.ToBase64String(Encoding.UTF8.GetBytes(s)))
            Dim expected As String() = {"0/" & b64("A12345") & "?bmpas=7&op_user=" & b64("前公司基本"),
                                        "2/" & b64("A12345") & "?bmpas=7&op_user=" & b64("前完工切結"),
                                        "1/" & b64(sCaseNo) & "?bmpas=7&op_user=" & b64("前工程資料")}
            Assert.Equal(3, opened.Length)
            For i As Integer = 0 To 2
                Dim sPrefix As String = "http://" & sHost & "/clsvalue/annexUpload/" & expected(i) & "&token="
                Dim sUrl As String = opened.Single(Function(o) o.StartsWith(sPrefix))
                Assert.NotEqual(sPrefix, sUrl)
                Using wc As New WebClient
                    Dim sPage As String = Encoding.UTF8.GetString(wc.DownloadData(sUrl))
                    Assert.DoesNotContain("token 錯誤", sPage)
                    Assert.Contains("鍵值 " & If(i = 2, sCaseNo, "A12345"), sPage)
                End Using
            Next
        End Using
    End Sub

    <Fact>
    Public Sub Help_OpensTheFlowChartPageBesideTheProgram()
        Dim browser As New Browser
        Using dlg As New Dialogs
            Dim frm As frmnvociwork.frmnvociWork = OpenWorkScreen("A12345", "甲營造有限公司")
            GetType(frmnvociwork.frmnvociWork).GetMethod("LinkLabel2_LinkClicked", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(frm, {Ctl(Of LinkLabel)(frm, "LinkLabel2"), Nothing})
            frm.Close()
            Assert.Empty(dlg.Shown)
        End Using
        Dim opened As String = browser.Opened(1).Single()
        Assert.Equal(Path.Combine(Application.StartupPath, "file", "使用流程圖.html"), opened)
        Assert.Contains("<html", File.ReadAllText(opened))
    End Sub
End Class
