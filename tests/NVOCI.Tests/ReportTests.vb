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
    ''' <summary>
    ''' Shared out-parameters that the publicLib calls fill. The saves below treat a value of "Y" in
    ''' st as success; msg receives the accompanying text.
    ''' </summary>
    Private Shared st As String = ""
    Private Shared msg As String = ""

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test first writes Host into the
    ''' registry's web-service entry before the program's forms read it.
    ''' </summary>
    Public Sub New()
        Call New CylaZa.RegistryLib().SetRegistry_WebService(Host)
    End Sub

    '報表用的案件: 三種金額,建築、鋼構、防水工程,已開工 (新增如 WorkScreen.NewCase)
    Private Shared Function SaveCase(ByVal sCLSUNI As String, ByVal sName As String, ByVal dA As Double, ByVal dB As Double, ByVal dC As Double) As String
        ' The nature string has fourteen flags, of which the first, third and thirteenth are set.
        ' The 1130301 and 1141231 dates are year-month-day values that the reports print as
        ' 113年03月01日 and 114年12月31日, as the annex test checks.
        Return NewCase(sCLSUNI, sName, , dA, dB, dC, "1,0,1,0,0,0,0,0,0,0,0,0,1,0", "1130301", "1141231")
    End Function

    '預算追加一次、追減一次 (如 frmMONEY 儲存)
    Friend Shared Sub SaveBudget(ByVal sCaseNo As String, ByVal dUp As Double, ByVal dDown As Double)
        ' Zips a two-row history into the case's data file and then sends it. Reports net the two
        ' amounts. In the year summary, 300000 added less 50000 cut gives 增加預算金額 250000, and 契約金額
        ' becomes 1000000 + 250000 = 1250000.
        Dim cWorkLib As New PelraRa.publicLib
        Dim view As DataView = EmptyView(New GarbeVia.QueryCLSMON_HIST)
        view.Table.Rows.Add("1", dUp, "0-追加", sCaseNo)
        view.Table.Rows.Add("2", dDown, "1-追減", sCaseNo)
        Dim sFile As String = cWorkLib.GetDataFileName(sCaseNo)
        cWorkLib.setCLSMON_HIST_JsonAndToZip(view, 0, sFile, "王小明")
        ' The zip must be written before this call, which uploads the file named by
        ' GetDataFileName. The status is asserted before the totals update on the next line runs.
        cWorkLib.SetJsonDataParam2("getClsmon_Hist_IUD", sFile, sCaseNo, st, msg)
        Assert.Equal("Y", st)
        cWorkLib.SetJsonDataParam4("SetUpdCLSWORK_T_MON_HIST_ALL", "0", sCaseNo, "0", "1001", st, msg)
    End Sub

    '兩張建造執照 (如 frmIndexkey 儲存)
    Private Shared Sub SaveLicences(ByVal sCaseNo As String)
        ' Two licences for one case. Their numbers and dates come back joined with "，" in the case
        ' account report, or as one row each in the details report.
        Dim cWorkLib As New PelraRa.publicLib
        Dim view As DataView = EmptyView(New GarbeVia.QueryCLSWORKINDEXKEY)
        view.Table.Rows.Add("1", "(113)中工建字第00123號", "113", "0", "00123", "1130301", "1141231", "", "I40113100123", "", "", sCaseNo, "7")
        view.Table.Rows.Add("2", "(113)中工建字第00124號", "113", "0", "00124", "1130415", "1150630", "", "I40113100124", "", "", sCaseNo, "7")
        Dim sFile As String = cWorkLib.GetDataFileName(sCaseNo)
        cWorkLib.setCLSWORKINDEXKEY_JsonAndToZip(view, 0, sFile, "王小明", 0, 7)
        cWorkLib.SetJsonDataParam2("getCLSWORKINDEXKEY_IUD", sFile, sCaseNo, st, msg)
        Assert.Equal("Y", st)
    End Sub

    '在清單上點選該案件,其資料帶入欄位
    Private Shared Sub SelectCase(ByVal frm As Form, ByVal sCaseNo As String)
        ' Picks the list row whose 案件編號 matches. The assertion confirms the selection filled
        ' EdtCASENO, which the print buttons then act on.
        SelectRow(frm, "案件編號", sCaseNo)
        Assert.Equal(sCaseNo, Ctl(Of TextBox)(frm, "EdtCASENO").Text)
    End Sub

    ''' <summary>
    ''' Answers the forms a print job opens: on the print screen it presses one button (after Prepare), then closes
    ''' the screen when that job is over; a file dialog is accepted; a report preview has the tables registered into
    ''' the report and the preview's text kept, and is closed.
    ''' </summary>
    Private Class PrintRun
        ''' <summary>
        ''' Name of the print-screen button to press. When it is Nothing, Answer never presses
        ''' anything useful, so it is left unset for buttons that print straight from the work
        ''' screen.
        ''' </summary>
        Public Button As String
        ''' <summary>
        ''' Runs on the print screen just before the click, for example to fill the year box or
        ''' preset the file dialog's path.
        ''' </summary>
        Public Prepare As Action(Of frmnvociwork.frmPrint)
        Public Names As String() = {}
        ''' <summary>
        ''' Keyed by data-source name. A name that was not registered or was disabled never gets an
        ''' entry, so reading it later throws KeyNotFoundException.
        ''' </summary>
        Public ReadOnly Tables As New Dictionary(Of String, DataTable)
        Public Text As String = ""
        ''' <summary>
        ''' clicked keeps a repeated call for the same print screen from pressing the button twice.
        ''' finished lets the following call close that screen with Cancel.
        ''' </summary>
        Private clicked, finished As Boolean

        ''' <summary>
        ''' Returns OK for a preview, Cancel for a print screen whose job has ended, and None for
        ''' anything else, including a print screen still busy.
        ''' </summary>
        Public Function Answer(ByVal f As Form) As DialogResult
            If TypeOf f Is frmnvociwork.frmPreview Then
                Dim rpt As FastReport.Report = CType(f, frmnvociwork.frmPreview).sreport
                For Each sName As String In Names
                    ' The tables are copied while the preview is open, so tests can assert on them
                    ' after every form has closed.
                    If rpt.GetDataSource(sName) IsNot Nothing AndAlso rpt.GetDataSource(sName).Enabled Then Tables(sName) = rpt.GetDataSource(sName).Table.Copy()
                Next
                ' Joins the preview control's items with line feeds. Single throws unless the
                ' preview holds exactly one PreviewControl.
                Text = String.Join(vbLf, f.Controls.OfType(Of FastReport.Preview.PreviewControl)().Single().Items.Cast(Of String)())
                Return DialogResult.OK
            ElseIf TypeOf f Is frmnvociwork.frmPrint Then
                If Not clicked Then
                    clicked = True
                    Dim frm As frmnvociwork.frmPrint = CType(f, frmnvociwork.frmPrint)
                    If Prepare IsNot Nothing Then Prepare(frm)
                    ' BeginInvoke queues the click on the form's message loop, so this Answer call
                    ' returns first and the print screen finishes opening before its handler runs.
                    f.BeginInvoke(New Action(Sub()
                                                 Try
                                                     '版面隱藏的按鈕以其 Click 處理常式
                                                     Click(frm, Button, If(Ctl(Of Button)(frm, Button).Visible, Nothing, Button & "_Click"))
                                                 Finally
                                                     ' Set in Finally so that a handler that throws still
                                                     ' lets the screen be closed on the next answer.
                                                     finished = True
                                                 End Try
                                             End Sub))
                ElseIf finished Then
                    ' Between the click and the end of the job, a print screen gets None and stays
                    ' open.
                    Return DialogResult.Cancel
                End If
            ElseIf f.AcceptButton IsNot Nothing Then
                ' Other forms, such as a file dialog, are accepted by pressing their AcceptButton.
                CType(f.AcceptButton, Button).PerformClick()
            End If
            Return DialogResult.None
        End Function
    End Class

    '工作畫面 (點選 sCaseNo,若有) 按下 sButton,列印的畫面由 run 回答
    Private Shared Sub PrintFrom(ByVal dlg As Dialogs, ByVal run As PrintRun, ByVal sCLSUNI As String, ByVal sCLSUNI_NAME As String,
                             Optional ByVal sCaseNo As String = Nothing, Optional ByVal sButton As String = "ButPrint")
        ' FormAnswer is set after the case is selected and before the click. Only forms opened by
        ' the button are answered by run, and the work screen is closed once the click returns.
        Dim frm As frmnvociwork.frmnvociWork = Open(sCLSUNI, sCLSUNI_NAME, "1001")
        If sCaseNo IsNot Nothing Then SelectCase(frm, sCaseNo)
        dlg.FormAnswer = AddressOf run.Answer
        Click(frm, sButton)
        frm.Close()
    End Sub

    ''' <summary>
    ''' Values as strings in table order, so assertions compare ordered arrays. A DBNull cell
    ''' becomes "".
    ''' </summary>
    Private Shared Function Column(ByVal t As DataTable, ByVal sName As String) As String()
        Return t.Rows.Cast(Of DataRow).Select(Function(r) r(sName).ToString()).ToArray()
    End Function

    <Fact>
    Public Sub YearSummary_SumsTheDeclaredCasesOfTheYearWithTheirBudgetChanges()
        ' Button2 prints the year summary for the year typed into Print_YYY.
        Dim run As New PrintRun With {.Button = "Button2", .Names = {"CLSWORK_T_ALL"},
            .Prepare = Sub(p) Ctl(Of TextBox)(p, "Print_YYY").Text = "113"}
        Using dlg As New Dialogs
            Dim sCase1 As String = SaveCase("D45678", "總額工程一", 1000000, 100000, 50000)
            SaveBudget(sCase1, 300000, 50000)
            AddWorkLines(sCase1, "", New Object() {"1", "11303", 150000, "CD12345678", "0-未送件"}, New Object() {"2", "11304", 50000, "CD12345679", "0-未送件"})
            Dim sCase2 As String = SaveCase("D45678", "總額工程二", 500000, 0, 0)
            SaveBudget(sCase2, 60000, 10000)
            ' Saved but not passed to DeclareCase, so it must not appear in the summary.
            SaveCase("D45678", "未申報工程", 700000, 0, 0)
            DeclareCase("D45678", {sCase1, sCase2}, "113", "2,000,000")
            PrintFrom(dlg, run, "D45678", "丁營造有限公司")
            Assert.Empty(dlg.Shown)
        End Using
        ' Case one: 1250000 less 200000 estimated (150000 + 50000) less B 100000 and C 50000 gives
        ' 結款金額 900000. Case two keeps 550000. 合計A is 1250000 + 550000 = 1800000, and 合計E is 900000
        ' + 550000 = 1450000.
        Dim t As DataTable = run.Tables("CLSWORK_T_ALL")
        Assert.Equal({"總額工程一", "總額工程二"}, Column(t, "工程名稱"))
        Assert.Equal({"1250000", "550000"}, Column(t, "契約金額"))
        Assert.Equal({"250000", "50000"}, Column(t, "增加預算金額"))
        Assert.Equal({"200000", "0"}, Column(t, "已估驗金額"))
        Assert.Equal({"900000", "550000"}, Column(t, "結款金額"))
        Assert.Equal({"1800000", "1800000"}, Column(t, "合計A"))
        Assert.Equal({"1450000", "1450000"}, Column(t, "合計E"))
        Assert.Equal("(1  P.12)", t.Rows(0)("承攬工程手冊頁數").ToString())
        Dim last As DataRow = t.Rows(1)
        ' The net worth declared as "2,000,000" comes back as 2000000, and the summary's 營造業可承攬總額
        ' is twenty times that.
        Assert.Equal({"113", "1450000", "2000000", "40000000", "113年05月31日"},
                     {last("申報年度").ToString(), last("結餘金額累計").ToString(), last("淨值").ToString(), last("營造業可承攬總額").ToString(), last("結算日期").ToString()})
        Assert.Contains("工程及工程變更追加減帳務總額結算表", run.Text)
        Assert.Contains("工程名稱：總額工程一  契約金額：1250000", run.Text)
        Assert.Contains("營造業可承攬總額：40000000", run.Text)
        Assert.DoesNotContain("未申報工程", run.Text)
    End Sub

    <Fact>
    Public Sub SignedSummary_UploadsThePickedPdfUnderTheFirm()
        ' Prepare sets the non-public OpenFileDialog1 through reflection, so the picker returns
        ' this file when Button6 runs.
        Dim sPdf As String = Path.Combine(Path.GetTempPath(), "signed_summary.PDF")
        File.WriteAllText(sPdf, "%PDF-1.4 簽章之總額結算表")
        Dim run As New PrintRun With {.Button = "Button6",
            .Prepare = Sub(p) CType(GetType(frmnvociwork.frmPrint).GetProperty("OpenFileDialog1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(p), OpenFileDialog).FileName = sPdf}
        Using dlg As New Dialogs
            PrintFrom(dlg, run, "A12345", "甲營造有限公司")
            Assert.Equal({"承攬總額結算表檔案上傳成功!!"}, dlg.Shown)
        End Using
        ' The last FILES row is the newest upload. Its No locates the stored bytes, which must
        ' match the local file exactly.
        Dim stored As JObject = StoreRows("FILES").Last()
        Assert.Equal({"UploadAction2", "A12345", "前總額結算", "signed_summary.PDF"},
                     {stored("KIND").ToString(), stored("INDEX_KEY").ToString(), stored("OP_USER").ToString(), stored("FILENAME").ToString()})
        Using wc As New WebClient
            Assert.Equal(File.ReadAllBytes(sPdf), wc.DownloadData("http://" & Host & "/stub/files/" & stored("No").ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub CaseAccountReport_ShowsTheCaseWithItsNaturesRegistrationAndLicences()
        ' Button1 prints the selected case's account sheet.
        Dim run As New PrintRun With {.Button = "Button1", .Names = {"CLSWORK_T", "CLSWORK_T_CLSWORKINDEXKEY"}}
        Using dlg As New Dialogs
            Dim sCaseNo As String = SaveCase("B23456", "明細表工程", 3000000, 300000, 0)
            SaveBudget(sCaseNo, 500000, 100000)
            SaveLicences(sCaseNo)
            PrintFrom(dlg, run, "B23456", "乙營造股份有限公司", sCaseNo)
            Assert.Empty(dlg.Shown)
        End Using
        Dim t As DataRow = run.Tables("CLSWORK_T").Rows.Cast(Of DataRow).Single()
        Assert.Equal({"明細表工程", "( 登記證號 : 府工營字第B23456號 )", "建築工程，鋼構工程，防水工程", "113年02月01日"},
                     {t("工程名稱").ToString(), t("登記證號中文").ToString(), t("工程性質").ToString(), t("簽約日期").ToString()})
        ' 契約金額 stays at the saved 3000000. 增加預算金額 is 500000 - 100000 = 400000, and 結款金額 2700000 is
        ' 3000000 less the 300000 outside amount.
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
        ' With no Button set, Button13 prints straight from the work screen and no print-screen
        ' button is pressed.
        Dim run As New PrintRun With {.Names = {"CLSWORK_T_Details", "CLSWORK_T_DetailsMONEY", "CLSWORKINDEXKEY_Q"}}
        Dim filed As New PrintRun With {.Names = {"CLSWORK_T_Details"}}
        Using dlg As New Dialogs
            Dim sCaseNo As String = SaveCase("A12345", "帳務明細工程", 2000000, 200000, 100000)
            SaveBudget(sCaseNo, 300000, 50000)
            AddWorkLines(sCaseNo, "", New Object() {"1", "11303", 400000, "AB22345678", "0-未送件"}, New Object() {"2", "11305", 250000, "AB22345679", "0-未送件"})
            SaveLicences(sCaseNo)
            PrintFrom(dlg, run, "A12345", "甲營造有限公司", sCaseNo, "Button13")
            '申報後案件與其估驗明細同為送件中,明細表照列
            DeclareCase("A12345", {sCaseNo}, "102")
            PrintFrom(dlg, filed, "A12345", "甲營造有限公司", sCaseNo, "Button13")
            Assert.Empty(dlg.Shown)
        End Using
        ' ABC is 2000000 + 250000 budget - 200000 - 100000 = 1950000. 未估驗 runs down the lines:
        ' 1950000 - 400000 = 1550000, then - 250000 = 1300000. That is also 結款金額, with 650000
        ' estimated in total.
        For Each d As DataTable In {run.Tables("CLSWORK_T_Details"), filed.Tables("CLSWORK_T_Details")}
            Assert.Equal({"0", "400000", "250000"}, Column(d, "估驗金額"))
            Assert.Equal({"", "113年03月", "113年05月"}, Column(d, "估驗日期"))
            Assert.Equal({"0", "1550000", "1300000"}, Column(d, "未估驗金額"))
            Assert.All(Column(d, "已估驗金額"), Sub(x) Assert.Equal("650000", x))
            Assert.All(Column(d, "ABC金額"), Sub(x) Assert.Equal("1950000", x))
            Assert.All(Column(d, "結款金額"), Sub(x) Assert.Equal("1300000", x))
        Next
        Dim m As DataTable = run.Tables("CLSWORK_T_DetailsMONEY")
        ' The two budget rows are followed by their net, 250000, and the changed contract amount,
        ' 2000000 + 250000 = 2250000.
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
        ' Button3 prints the details sheet from the print screen.
        Dim run As New PrintRun With {.Button = "Button3", .Names = {"CLSWORK_T_Details", "CLSWORK_T_DetailsMONEY", "CLSWORKINDEXKEY_Q"}}
        Dim bare As New PrintRun With {.Button = "Button3", .Names = {"CLSWORK_T_Details"}}
        Using dlg As New Dialogs
            Dim sCaseNo As String = SaveCase("A12345", "已認列工程", 1000000, 0, 0)
            ' The first line is 2-已鎖定. The sheet drops it from the rows but reports its 100000 as
            ' 計算已認列金額.
            AddWorkLines(sCaseNo, "", New Object() {"1", "11201", 100000, "EF12345678", "2-已鎖定"}, New Object() {"2", "11303", 300000, "EF12345679", "0-未送件"})
            PrintFrom(dlg, run, "A12345", "甲營造有限公司", sCaseNo)
            '尚無估驗的案件只有表頭列,其未估驗金額為契約金額扣除非屬與轉交金額
            PrintFrom(dlg, bare, "A12345", "甲營造有限公司", SaveCase("A12345", "未估驗工程", 800000, 100000, 0))
            Assert.Empty(dlg.Shown)
        End Using
        ' 800000 less the 100000 outside amount gives 700000, on the single header row.
        Assert.Equal({"700000"}, Column(bare.Tables("CLSWORK_T_Details"), "未估驗金額"))
        Dim d As DataTable = run.Tables("CLSWORK_T_Details")
        Assert.Equal({"", "EF12345679"}, Column(d, "統一發票號碼"))
        ' The line's 600000 is 1000000 less the recognised 100000 less this line's 300000.
        Assert.Equal({"100000", "600000"}, Column(d, "未估驗金額"))
        Assert.All(Column(d, "計算已認列金額"), Sub(x) Assert.Equal("100000", x))
        Assert.Empty(run.Tables("CLSWORK_T_DetailsMONEY").Rows)
        ' The case has no licences, so COMMENCE_DATE shows 未開工. With no budget history, the money
        ' table is empty and no MONTYPE text is printed.
        Assert.Equal({"未開工"}, Column(run.Tables("CLSWORKINDEXKEY_Q"), "COMMENCE_DATE"))
        Assert.DoesNotContain("MONTYPE", run.Text)
        Assert.Contains("序號：1  估驗日期：113年03月  估驗金額：300000", run.Text)
    End Sub

    ''' <summary>
    ''' The dates of a case not yet started, which the server sends as null (the stand-in leaves them out, so the list
    ''' files are written here): the 帳務明細表's readers print them as 未開工 or blank.
    ''' </summary>
    <Fact>
    Public Sub AccountDetails_ReadsTheNullDatesOfACaseNotStarted()
        ' The list files are written directly because the JSON must carry explicit nulls.
        WriteListFile("nulldates_case", "[{""CASENO"":""1130000099"",""MONEY_A"":""500000"",""COMMENCE_DATE"":null,""COMPLETE_DATE"":null}]")
        WriteListFile("nulldates_lines", "[{""SEQ"":""1"",""YYYMM"":""11303"",""MONEY"":""100000"",""SENDED"":""0""}]")
        WriteListFile("nulldates_keys", "[{""SEQ"":""1"",""COMMENCE_DATE"":null,""PRE_COMPLETE_DATE"":null}]")
        Using dlg As New Dialogs
            Dim c As New GarbeVia.PrintQueryWorkDetails
            ' The reader is called directly with the three file names, and only the first row of
            ' each result is checked.
            Dim d As DataRow = c.PrintWorkDetails(Nothing, "nulldates_case", 0, "nulldates_lines", "0", "0", "0-未送件", "0").Rows(0)
            Dim k As DataRow = c.PrintWorkDetailsgetCLSWORKINDEXKEY_Q("nulldates_keys").Rows(0)
            Assert.Empty(dlg.Shown)
            ' A null start date reads as 未開工 on the case row. The other null dates read as blank.
            Assert.Equal({"未開工", "", "", ""}, {d("開工日期"), d("實際竣工日期"), k("COMMENCE_DATE"), k("PRE_COMPLETE_DATE")}.Select(Function(v) v.ToString()))
        End Using
    End Sub

    <Fact>
    Public Sub AnnexReport_ShowsTheSelectedCaseOfTheList()
        ' Button4 prints the annex list for the case selected on the list.
        Dim run As New PrintRun With {.Button = "Button4", .Names = {"CLSWORK_ANNEX"}}
        Dim sCaseNo As String
        Using dlg As New Dialogs
            sCaseNo = SaveCase("A12345", "展期工程", 1800000, 0, 0)
            PrintFrom(dlg, run, "A12345", "甲營造有限公司", sCaseNo)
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
            Dim frm As frmnvociwork.frmnvociWork = Open("A12345", "甲營造有限公司", "1001")
            SelectCase(frm, sCaseNo)
            For Each sButton As String In {"Button11", "Button12", "Button2"}
                Click(frm, sButton)
            Next
            frm.Close()
            Assert.Empty(dlg.Shown)
            ' Each page is matched by its URL prefix rather than by order. The firm pages carry
            ' the firm key and the 前工程資料 page carries the case number.
            Dim opened As String() = browser.Opened(3)
            ' Keys and users are Base64 of UTF-8, then URL-encoded, since Base64 can contain '+',
            ' '/' and '='.
            Dim b64 = Function(s As String) Web.HttpUtility.UrlEncode(Convert.ToBase64String(Encoding.UTF8.GetBytes(s)))
            Dim expected As String() = {"0/" & b64("A12345") & "?bmpas=7&op_user=" & b64("前公司基本"),
                                        "2/" & b64("A12345") & "?bmpas=7&op_user=" & b64("前完工切結"),
                                        "1/" & b64(sCaseNo) & "?bmpas=7&op_user=" & b64("前工程資料")}
            Assert.Equal(3, opened.Length)
            For i As Integer = 0 To 2
                Dim sPrefix As String = "http://" & Host & "/clsvalue/annexUpload/" & expected(i) & "&token="
                Dim sUrl As String = opened.Single(Function(o) o.StartsWith(sPrefix))
                ' A URL longer than its prefix proves that a token was appended. The download then
                ' checks that the server accepts it.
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
            Dim frm As frmnvociwork.frmnvociWork = Open("A12345", "甲營造有限公司", "1001")
            ' LinkLabel2 is clicked through its LinkClicked handler.
            Click(frm, "LinkLabel2", "LinkLabel2_LinkClicked")
            frm.Close()
            Assert.Empty(dlg.Shown)
        End Using
        Dim opened As String = browser.Opened(1).Single()
        ' The page opened must be the flow-chart file under the program's file folder, and it must
        ' be an HTML document.
        Assert.Equal(Path.Combine(Application.StartupPath, "file", "使用流程圖.html"), opened)
        Assert.Contains("<html", File.ReadAllText(opened))
    End Sub
End Class
