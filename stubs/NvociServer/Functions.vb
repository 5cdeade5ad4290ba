' Stand-in for the county's NVOCI server: the in-memory store and every sendJsonStr function the client calls
' (notes/libraries-and-server-protocol.md §3.6). Query functions write /NVOCI/Download/<F>.zip before they answer;
' *_IUD functions apply the zip uploaded to /NVOCI/upLoadAction.do under the same F.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports Ionic.Zip
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Module Store
    Public ReadOnly Tables As New Dictionary(Of String, JArray)(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly Downloads As New Dictionary(Of String, Byte())(StringComparer.OrdinalIgnoreCase)
    Public ReadOnly FileBytes As New List(Of Byte())
    Public ReadOnly Tokens As New HashSet(Of String)
    Public ReadOnly Passwords As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

    Public Sub Load()
        For Each sSerial As JToken In Program.Seed("promises")
            Table("PROMISE").Add(New JObject(New JProperty("SERIAL", sSerial.ToString())))
        Next
        For Each f As JObject In Program.Seed("firms")
            Passwords(f("ID").ToString()) = If(f("password"), "").ToString()
        Next
        For Each c As JObject In Program.Seed("cases")
            Table("CLSWORK_T").Add(c.DeepClone())
        Next
    End Sub

    Public Function Table(ByVal sName As String) As JArray
        If Not Tables.ContainsKey(sName) Then Tables(sName) = New JArray()
        Return Tables(sName)
    End Function

    Public Function Rows(ByVal sTable As String, ByVal sKey As String, ByVal sValue As String) As List(Of JObject)
        Return Table(sTable).Cast(Of JObject).Where(Function(r) Functions.S(r, sKey) = sValue).ToList()
    End Function

    '上傳的 <F>.zip: 取其中唯一的 .txt (以 ANSI 解碼) 依 F 保存,供之後的 *_IUD 使用
    Public Sub SaveUpload(ByVal sFileName As String, ByVal bZip As Byte())
        Dim sF As String = Path.GetFileNameWithoutExtension(sFileName.Substring(sFileName.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1))
        Using zip As ZipFile = ZipFile.Read(New MemoryStream(bZip))
            For Each e As ZipEntry In zip
                If e.FileName.EndsWith(".txt", StringComparison.OrdinalIgnoreCase) Then
                    Dim ms As New MemoryStream
                    e.Extract(ms)
                    Dim sText As String = Encoding.Default.GetString(ms.ToArray()).Trim().TrimStart(ChrW(&HFEFF))
                    For Each r As JObject In Rows("UPLOADS", "F", sF)
                        r.Remove()
                    Next
                    Table("UPLOADS").Add(New JObject(New JProperty("F", sF), New JProperty("TEXT", sText)))
                    Exit For
                End If
            Next
        End Using
    End Sub

    Public Function Upload(ByVal sF As String) As JArray
        Dim r As List(Of JObject) = Rows("UPLOADS", "F", sF)
        If r.Count = 0 Then Return Nothing
        Return JArray.Parse(r(0)("TEXT").ToString())
    End Function

    Public Sub SaveFile(ByVal sKind As String, ByVal part As FormPart, ByVal sIndexKey As String, ByVal sOpUser As String)
        FileBytes.Add(part.Data)
        Table("FILES").Add(New JObject(New JProperty("No", FileBytes.Count.ToString()), New JProperty("KIND", sKind),
                                       New JProperty("FILENAME", part.FileName.Substring(part.FileName.LastIndexOfAny(New Char() {"\"c, "/"c}) + 1)),
                                       New JProperty("FIELD", part.Name), New JProperty("INDEX_KEY", sIndexKey),
                                       New JProperty("OP_USER", sOpUser), New JProperty("LENGTH", part.Data.Length.ToString())))
    End Sub

    '查詢結果寫成 <F>.zip,內含 <F>.txt (JSON 陣列,Encoding.Default)
    Public Sub WriteDownload(ByVal sF As String, ByVal list As IEnumerable(Of JObject))
        Dim arr As New JArray(list.Select(AddressOf Functions.Clean))
        Using zip As New ZipFile With {.AlternateEncoding = Encoding.Default, .AlternateEncodingUsage = ZipOption.AsNecessary}
            zip.AddEntry(sF & ".txt", Encoding.Default.GetBytes(arr.ToString(Formatting.None)))
            Dim ms As New MemoryStream
            zip.Save(ms)
            Downloads(sF) = ms.ToArray()
        End Using
    End Sub

    '更新程式: 種子檔旁 (或本專案) 的 ProgramUpdata 資料夾,依相對路徑壓縮
    Public Function ProgramUpdataZip() As Byte()
        Dim sDir As String = Path.Combine(Program.SeedDir, "ProgramUpdata")
        If Not Directory.Exists(sDir) Then sDir = Path.Combine(Path.GetDirectoryName(AppDomain.CurrentDomain.BaseDirectory.TrimEnd("/"c, "\"c)), "..", "..", "ProgramUpdata")
        Using zip As New ZipFile With {.AlternateEncoding = Encoding.Default, .AlternateEncodingUsage = ZipOption.AsNecessary}
            zip.AddDirectory(sDir, "")
            Dim ms As New MemoryStream
            zip.Save(ms)
            Return ms.ToArray()
        End Using
    End Function
End Module

Public Module Functions
    Private ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture
    Private ReadOnly DateKeys As String() = {"COMMENCE_DATE", "PRE_COMPLETE_DATE", "COMPLETE_DATE", "VALID_MONTH", "SIGN_DATE", "CLSDAT"}

    Public Function S(ByVal o As JObject, ByVal sKey As String) As String
        Dim t As JToken = o(sKey)
        If t Is Nothing OrElse t.Type = JTokenType.Null Then Return ""
        Return t.ToString()
    End Function

    Public Function Num(ByVal sValue As String) As Double
        Dim d As Double
        Double.TryParse(If(sValue, "").Replace(",", ""), NumberStyles.Float, Inv, d)
        Return d
    End Function

    Public Function NumText(ByVal d As Double) As String
        Return d.ToString(Inv)
    End Function

    Public Function RocToday() As String
        Return (Date.Now.Year - 1911).ToString() & Date.Now.ToString("MMdd")
    End Function

    '下載用: 去掉 null 與空白日期 (讀取端對出現的日期一律取子字串)
    Public Function Clean(ByVal o As JObject) As JObject
        Dim c As New JObject
        For Each p As JProperty In o.Properties()
            If p.Value.Type = JTokenType.Null Then Continue For
            If DateKeys.Contains(p.Name) AndAlso p.Value.ToString() = "" Then Continue For
            c.Add(p.Name, p.Value.ToString())
        Next
        Return c
    End Function

    Public Function FindWhitelist(ByVal sSerial As String, ByVal sType As String) As JObject
        For Each w As JObject In Program.Seed("whitelist")
            If w("serial").ToString().Equals(If(sSerial, ""), StringComparison.OrdinalIgnoreCase) AndAlso
               (sType = "" OrElse w("type").ToString() = sType) Then Return w
        Next
        Return Nothing
    End Function

    Private Function FirmName(ByVal sCLSUNI As String) As String
        For Each f As JObject In Program.Seed("firms")
            If f("ID").ToString() = sCLSUNI Then Return f("Name").ToString()
        Next
        Return ""
    End Function

    Private Function FindCase(ByVal sCASENO As String) As JObject
        Return Rows("CLSWORK_T", "CASENO", sCASENO).FirstOrDefault()
    End Function

    Private Function Answer(ByVal sStatus As String, ByVal sMsg As String, ByVal ParamArray data() As String) As String
        Return New JObject(New JProperty("status", sStatus), New JProperty("msg", sMsg), New JProperty("data", New JArray(data))).ToString(Formatting.None)
    End Function

    '檔名格式: <sendJsonStrResponse><sendJsonStrReturn>{status,msg,data}</sendJsonStrReturn>,命名空間照請求
    Public Function Soap(ByVal bBody As Byte()) As Reply
        Dim doc As XDocument = XDocument.Parse(Encoding.UTF8.GetString(bBody).TrimStart(ChrW(&HFEFF)))
        Dim call1 As XElement = doc.Descendants().First(Function(e) e.Name.LocalName = "sendJsonStr")
        Dim ns As XNamespace = call1.Name.Namespace
        Dim sFunc As String = call1.Elements().First(Function(e) e.Name.LocalName = "funcName").Value
        Dim jd As XElement = call1.Elements().FirstOrDefault(Function(e) e.Name.LocalName = "jsonData")
        Dim p As New List(Of String)
        If jd IsNot Nothing AndAlso jd.Value.Trim() <> "" Then
            For Each o As JObject In JArray.Parse(jd.Value)
                p.Add(S(o, "param"))
            Next
        End If
        Do While p.Count < 8
            p.Add("")
        Loop
        Dim sJson As String = Run(sFunc, p)
        Console.WriteLine("  " & sFunc & " " & JsonConvert.SerializeObject(p.Take(3)) & " => " & If(sJson.Length > 200, sJson.Substring(0, 200), sJson))
        Dim env As XNamespace = "http://schemas.xmlsoap.org/soap/envelope/"
        Dim resp As New XDocument(New XElement(env + "Envelope", New XAttribute(XNamespace.Xmlns + "soapenv", env.NamespaceName),
            New XElement(env + "Body", New XElement(ns + "sendJsonStrResponse", New XElement(ns + "sendJsonStrReturn", sJson)))))
        Return New Reply("<?xml version=""1.0"" encoding=""utf-8""?>" & resp.ToString(SaveOptions.DisableFormatting), "text/xml; charset=utf-8")
    End Function

    Public Function Run(ByVal sFunc As String, ByVal p As List(Of String)) As String
        Select Case sFunc
            Case "getClsWork_T"
                '[F, USERID, CLSUNI]: 該營造業的案件 (未指定營造業時為該使用者的案件)
                Dim list = Table("CLSWORK_T").Cast(Of JObject).Where(Function(c) If(p(2) <> "", S(c, "CLSUNI") = p(2), S(c, "USERID") = p(1)))
                WriteDownload(p(0), list)
                Return Answer("Y", "")
            Case "getClsWork_T_Query"
                '[F, CASENO, 'CLSUNI','CLSUNI', WORKNAME, P01_NAME, FINISHED, SENDED, OP_USER]
                Dim firms = p(2).Split(","c).Select(Function(x) x.Trim().Trim("'"c)).Where(Function(x) x <> "").ToList()
                Dim list = Table("CLSWORK_T").Cast(Of JObject).Where(Function(c) (p(1) = "" OrElse S(c, "CASENO").Contains(p(1))) AndAlso
                    (firms.Count = 0 OrElse firms.Contains(S(c, "CLSUNI"))) AndAlso (p(3) = "" OrElse S(c, "WORKNAME").Contains(p(3))) AndAlso
                    (p(4) = "" OrElse S(c, "p01_NAME").Contains(p(4))) AndAlso CodeMatches(S(c, "FINISHED"), p(5)) AndAlso
                    CodeMatches(S(c, "SENDED"), p(6)) AndAlso (p(7) = "" OrElse S(c, "OP_USER").Contains(p(7)))).ToList()
                WriteDownload(p(0), list)
                Return Answer("Y", "")
            Case "getClsWork_T_DECLARE"
                '[F, USERID, CLSUNI]: 可申報的案件 (終止工程以外)
                WriteDownload(p(0), Rows("CLSWORK_T", "CLSUNI", p(2)).Where(Function(c) S(c, "FINISHED") <> "3"))
                Return Answer("Y", "")
            Case "getClsWork_T_IUD"
                Return CaseIUD(p)
            Case "getCLSWORKCLSNATURE"
                Dim c As JObject = FindCase(p(0))
                Return Answer("Y", "", If(c Is Nothing, "", S(c, "WorkCheckSeva")))
            Case "getCheckWork_SENDED"
                Dim c As JObject = FindCase(p(0))
                If c Is Nothing Then Return Answer("N", "查無此案件", "")
                Return Answer("Y", "", S(c, "SENDED"))
            Case "getCheckclsworklist_t_YY"
                '去年已申報過的案件 (或其估驗明細的淨值申報年度為去年) 不可刪除
                Dim sLastYear As String = (Date.Now.Year - 1912).ToString()
                Return Answer("Y", "", If(Rows("CLSVALUE_T", "CASENO", p(0)).Any(Function(r) S(r, "CLSYY") = sLastYear) OrElse
                                          Rows("CLSWORKLIST_T", "CASENO", p(0)).Any(Function(r) S(r, "CLSYY") = sLastYear), "1", "0"))
            Case "getCLSDAT"
                Return Answer("Y", "", Program.Seed("filingPeriod").ToString())
            Case "getSTART_CLSDAT"
                Return Answer("Y", "", If(InStartPeriod(), "Y", "N"))
            Case "SetCLSCHECK_LOCKING_I"
                '[USERID, CLSUNI]: 同一營造業已有人登錄時拒絕
                If Rows("LOCKING", "CLSUNI", p(1)).Count > 0 Then Return Answer("N", "此帳號目前已登錄", "N")
                Table("LOCKING").Add(New JObject(New JProperty("USERID", p(0)), New JProperty("CLSUNI", p(1)), New JProperty("CR_DATE", RocToday())))
                Return Answer("Y", "", "Y")
            Case "getCLSCHECK_LOCKING_S"
                If Rows("LOCKING", "CLSUNI", p(1)).Count > 0 Then Return Answer("N", "此帳號目前已登錄", "N")
                Return Answer("Y", "", "Y")
            Case "SetCLSCHECK_LOCKING_D"
                For Each r As JObject In Rows("LOCKING", "CLSUNI", p(1)).Where(Function(x) S(x, "USERID") = p(0))
                    r.Remove()
                Next
                Return Answer("Y", "", "Y")
            Case "getCLSWORK_T_CLSUNI_Q"
                Dim firms = p(1).Split(","c).Select(Function(x) x.Trim().Trim("'"c)).Where(Function(x) x <> "")
                WriteDownload(p(0), firms.Select(Function(x) New JObject(New JProperty("CLSUNI", x), New JProperty("CLSUNI_DESC", FirmName(x)))))
                Return Answer("Y", "")
            Case "getClsWorkList_T_Q", "getClsWorkList_T_Print"
                WriteDownload(p(0), Rows("CLSWORKLIST_T", "CASENO", p(1)).Select(AddressOf WithInvoiceState))
                Return Answer("Y", "")
            Case "getCLSWORKINDEXKEY_Q"
                WriteDownload(p(0), Rows("CLSWORKINDEXKEY", "CASENO", p(1)))
                Return Answer("Y", "")
            Case "getClsmon_Hist_Q"
                WriteDownload(p(0), Rows("CLSMON_HIST", "CASENO", p(1)))
                Return Answer("Y", "")
            Case "getClsWorkList_T_IUD"
                Return ReplaceRows("CLSWORKLIST_T", p)
            Case "getClsmon_Hist_IUD"
                Return ReplaceRows("CLSMON_HIST", p)
            Case "getCLSWORKINDEXKEY_IUD"
                Dim sRet As String = ReplaceRows("CLSWORKINDEXKEY", p)
                '案件的建造/使用執照 INDEX_KEY 取自第一筆執照
                Dim c As JObject = FindCase(p(1))
                Dim first As JObject = Rows("CLSWORKINDEXKEY", "CASENO", p(1)).FirstOrDefault()
                If c IsNot Nothing Then
                    c("INDEX_KEY") = If(first Is Nothing, "", S(first, "INDEX_KEY"))
                    c("USE_INDEX_KEY") = If(first Is Nothing, "", S(first, "USE_INDEX_KEY"))
                End If
                Return sRet
            Case "getClsmon_Hist_Count"
                Return Answer("Y", "", Rows("CLSMON_HIST", "CASENO", p(0)).Count.ToString())
            Case "getClsWorkList_T_SENDED2"
                Return Answer("Y", "", NumText(Rows("CLSWORKLIST_T", "CASENO", p(0)).Where(Function(r) S(r, "SENDED") = "2").Sum(Function(r) Num(S(r, "MONEY")))))
            Case "SetUpdCLSWORK_T"
                '[Σ估驗金額, CASENO, SEQNO, USERID]: 已估驗金額由存放的估驗明細重算
                Dim c As JObject = FindCase(p(1))
                If c Is Nothing Then Return Answer("N", "查無此案件")
                c("MONEY_D") = NumText(Rows("CLSWORKLIST_T", "CASENO", p(1)).Sum(Function(r) Num(S(r, "MONEY"))))
                c("UP_DATE") = RocToday()
                Return Answer("Y", "", S(c, "MONEY_D"))
            Case "SetUpdCLSWORK_T_MON_HIST_ALL"
                '[追加減淨額, CASENO, SEQNO, USERID]: 增加預算金額由存放的追加減明細重算
                Dim c As JObject = FindCase(p(1))
                If c Is Nothing Then Return Answer("N", "查無此案件")
                c("MON_HIST_ALL") = NumText(Rows("CLSMON_HIST", "CASENO", p(1)).Sum(Function(r) If(S(r, "MONTYPE") = "1", -1, 1) * Num(S(r, "MONEY"))))
                c("UP_DATE") = RocToday()
                Return Answer("Y", "", S(c, "MON_HIST_ALL"))
            Case "getCLIS_word"
                Return Answer("Y", "", FirmText(p(0), "word"))
            Case "getCLISNAMEFIRST"
                Return Answer("Y", "", FirmName(p(0)))
            Case "getCLSVALUE_T_Q"
                '[F, 年度, CLSUNI]
                WriteDownload(p(0), Rows("CLSVALUE", "CLSUNI", p(2)).Where(Function(r) p(1) = "" OrElse S(r, "CLSYY") = p(1)).OrderBy(Function(r) Num(S(r, "CLSYY"))))
                Return Answer("Y", "")
            Case "setCLSVALUE_T_I", "setCLSVALUE_T_I_0"
                Return DeclareYear(sFunc, p)
            Case "getBDMLISTCount"
                Return Answer("Y", "", Table("FILES").Cast(Of JObject).Where(Function(f) S(f, "INDEX_KEY") = p(0)).Count().ToString())
            Case "getCheckBDMLISTCount"
                '"估驗筆數_未上傳發票筆數"
                Dim list = Rows("CLSWORKLIST_T", "CASENO", p(0)).Where(Function(r) S(r, "TICKET") <> "").ToList()
                Return Answer("Y", "", list.Count & "_" & list.Where(Function(r) Not HasInvoice(r)).Count())
            Case "getOracleBM_BASE"
                '[年度, 類別(1|2|4), 號碼, 建管單位, LicenseDAO 網址]
                Dim lic As JObject = FindLicence(p(0), p(1), p(2), p(3))
                If lic Is Nothing Then Return Answer("Y", "", "")
                If S(lic, "PAS") = "7" Then
                    Return Answer("Y", "", String.Join(",", OrWord(S(lic, "COMMENCE_DATE"), "NULL"), OrWord(S(lic, "PRE_COMPLETE_DATE"), "null"),
                                                        OrWord(S(lic, "COMPLETE_DATE"), "null"), OrWord(S(lic, "LICENSE_DESC"), "null")))
                End If
                Return Answer("Y", "", S(lic, "LICENSE_DESC"))
            Case "getOracleBM_BASE_KIND3"
                Dim lic As JObject = FindLicence(p(0), p(1), p(2), "")
                If lic Is Nothing Then Return Answer("Y", "", "")
                Return Answer("Y", "", OrWord(S(lic, "USE_LICENSE_DESC"), "NULL") & "," & OrWord(S(lic, "USE_INDEX_KEY"), "null"))
            Case "getNOVCIVersion"
                Return Answer("Y", "", Program.Seed("version").ToString())
            Case "Check_BLDCODE_UNLOCK"
                Return Answer("Y", "", If(Program.Seed("unlocked").Any(Function(x) x.ToString() = p(0)), "Y", "N"))
            Case "getCheckCLSMP"
                '[USERID, 舊密碼, CLSUNI]: 密碼相符時回營造業名稱
                If Passwords.ContainsKey(p(2)) AndAlso Passwords(p(2)) = p(1) Then Return Answer("Y", "", FirmName(p(2)))
                Return Answer("Y", "", "")
            Case "UPDCLSMP"
                '[CLSUNI, USERID, 新密碼]
                If Not Passwords.ContainsKey(p(0)) Then Return Answer("N", "查無此營造業")
                Passwords(p(0)) = p(2)
                Return Answer("Y", "", "Y")
        End Select
        Return Answer("N", "未知的功能: " & sFunc)
    End Function

    '查詢條件 "0-施工中" 等取首字比對;空白或非代碼不過濾
    Private Function CodeMatches(ByVal sValue As String, ByVal sCond As String) As Boolean
        If sCond = "" OrElse Not Char.IsDigit(sCond(0)) Then Return True
        Return sValue = sCond.Substring(0, 1)
    End Function

    Private Function OrWord(ByVal sValue As String, ByVal sEmpty As String) As String
        Return If(sValue = "", sEmpty, sValue)
    End Function

    Private Function FirmText(ByVal sCLSUNI As String, ByVal sKey As String) As String
        For Each f As JObject In Program.Seed("firms")
            If f("ID").ToString() = sCLSUNI Then Return S(f, sKey)
        Next
        Return ""
    End Function

    Private Function FindLicence(ByVal sYYY As String, ByVal sKind As String, ByVal sNO1 As String, ByVal sOffice As String) As JObject
        For Each l As JObject In Program.Seed("licences")
            If S(l, "YYY") = sYYY AndAlso S(l, "KIND") = sKind AndAlso S(l, "NO1") = sNO1 AndAlso (sOffice = "" OrElse S(l, "OFFICE") = sOffice) Then Return l
        Next
        Return Nothing
    End Function

    '登入時的申報開放期間 (seed 的 startPeriod "MMdd,MMdd",與申報期間 filingPeriod 各自設定)
    Private Function InStartPeriod() As Boolean
        Dim period As String() = Program.Seed("startPeriod").ToString().Split(","c)
        Dim sToday As String = Date.Now.ToString("MMdd")
        Return String.CompareOrdinal(sToday, period(0)) >= 0 AndAlso String.CompareOrdinal(sToday, period(1)) <= 0
    End Function

    Private Function HasInvoice(ByVal r As JObject) As Boolean
        Dim sKey As String = S(r, "CASENO") & "_" & S(r, "TICKET")
        Return Table("FILES").Cast(Of JObject).Any(Function(f) S(f, "INDEX_KEY") = sKey)
    End Function

    '發票上傳狀態: 發票檔已上傳時為 "OK"
    Private Function WithInvoiceState(ByVal r As JObject) As JObject
        Dim c As JObject = CType(r.DeepClone(), JObject)
        If HasInvoice(r) Then c("CHECKUPFILE") = "OK"
        Return c
    End Function

    '[F, "Ins"|"Upd"|"Del", 工程性質旗標]: 依上傳的單筆 CLSWORK_T 新增、修改或刪除
    Private Function CaseIUD(ByVal p As List(Of String)) As String
        Dim up As JArray = Upload(p(0))
        If up Is Nothing OrElse up.Count = 0 Then Return Answer("N", "找不到上傳資料 " & p(0))
        Dim rec As JObject = CType(up(0), JObject)
        '上傳與下載的鍵名拼法不同
        For Each pair As String() In {New String() {"P01_NAME", "p01_NAME"}, New String() {"P04_NAME", "p04_NAME"}, New String() {"GUID", "Guid"}}
            If rec(pair(0)) IsNot Nothing Then
                rec(pair(1)) = rec(pair(0))
                rec.Remove(pair(0))
            End If
        Next
        rec.Remove("MONEY_E")
        Dim old As JObject = FindCase(S(rec, "CASENO"))
        Select Case p(1)
            Case "Ins"
                Dim sYear As String = (Date.Now.Year - 1911).ToString()
                Dim iLast As Long = Table("CLSWORK_T").Cast(Of JObject).Select(Function(c) S(c, "CASENO")).
                    Where(Function(x) x.StartsWith(sYear) AndAlso x.Length = sYear.Length + 7).Select(Function(x) CLng(x.Substring(sYear.Length))).DefaultIfEmpty(0).Max()
                rec("CASENO") = sYear & (iLast + 1).ToString("0000000")
                rec("SEQNO") = "0"
                If S(rec, "Guid") = "" Then rec("Guid") = Guid.NewGuid().ToString()
                rec("MON_HIST_ALL") = "0"
                rec("WorkCheckSeva") = p(2)
                Table("CLSWORK_T").Add(rec)
                Return Answer("Y", "", S(rec, "CASENO"))
            Case "Upd"
                If old Is Nothing Then Return Answer("N", "查無此案件 " & S(rec, "CASENO"))
                If S(old, "SENDED") <> "0" AndAlso S(old, "SENDED") <> "" Then Return Answer("N", "此案件已送件,不可修改")
                For Each sKeep As String In {"INDEX_KEY", "USE_INDEX_KEY", "MON_HIST_ALL", "CR_DATE"}
                    rec(sKeep) = S(old, sKeep)
                Next
                rec("SEQNO") = (CInt(Num(S(old, "SEQNO"))) + 1).ToString()
                rec("UP_DATE") = RocToday()
                rec("WorkCheckSeva") = If(p(2) = "", S(old, "WorkCheckSeva"), p(2))
                old.Replace(rec)
                Return Answer("Y", "", S(rec, "CASENO"))
            Case "Del"
                If old Is Nothing Then Return Answer("N", "查無此案件 " & S(rec, "CASENO"))
                If S(old, "SENDED") <> "0" AndAlso S(old, "SENDED") <> "" Then Return Answer("N", "此案件已送件,不可刪除")
                old.Remove()
                For Each sChild As String In {"CLSWORKLIST_T", "CLSMON_HIST", "CLSWORKINDEXKEY"}
                    For Each r As JObject In Rows(sChild, "CASENO", S(rec, "CASENO"))
                        r.Remove()
                    Next
                Next
                Return Answer("Y", "", S(rec, "CASENO"))
        End Select
        Return Answer("N", "未知的動作 " & p(1))
    End Function

    '[F, CASENO]: 以上傳的清單取代該案件的全部明細
    Private Function ReplaceRows(ByVal sTable As String, ByVal p As List(Of String)) As String
        Dim up As JArray = Upload(p(0))
        If up Is Nothing Then Return Answer("N", "找不到上傳資料 " & p(0))
        If FindCase(p(1)) Is Nothing Then Return Answer("N", "查無此案件 " & p(1))
        For Each r As JObject In Rows(sTable, "CASENO", p(1))
            r.Remove()
        Next
        For Each r As JObject In up
            r("CASENO") = p(1)
            Table(sTable).Add(r)
        Next
        Return Answer("Y", "", up.Count.ToString())
    End Function

    '[F, CLSUNI, CLSYY, CLSTOTAL, CLSDAT, MOBILE, EMAIL, OP_USER]: 年度申報;勾選的案件改為送件中,其未申報的估驗明細亦同 (蓋上申報年度)
    Private Function DeclareYear(ByVal sFunc As String, ByVal p As List(Of String)) As String
        '申報畫面不送年度 (EdtCLSYY 為隱藏空白): 以結算日期 yyyMMdd 的年度為申報年度
        If p(2) = "" AndAlso p(4).Length > 4 Then p(2) = p(4).Substring(0, p(4).Length - 4)
        If Rows("CLSVALUE", "CLSUNI", p(1)).Any(Function(r) S(r, "CLSYY") = p(2)) Then Return Answer("N", "違反唯一值: " & p(2) & " 年度已申報過")
        Dim cases As New List(Of JObject)
        If sFunc = "setCLSVALUE_T_I" Then
            Dim up As JArray = Upload(p(0))
            If up Is Nothing Then Return Answer("N", "找不到上傳資料 " & p(0))
            For Each r As JObject In up
                Dim c As JObject = FindCase(S(r, "CASENO"))
                If c Is Nothing Then Return Answer("N", "查無此案件 " & S(r, "CASENO"))
                cases.Add(c)
            Next
        End If
        Dim dSun As Double = 0
        For Each c As JObject In cases
            dSun += Num(S(c, "MONEY_A")) + Num(S(c, "MON_HIST_ALL")) - Num(S(c, "MONEY_B")) - Num(S(c, "MONEY_C")) - Num(S(c, "MONEY_D"))
            Table("CLSVALUE_T").Add(New JObject(New JProperty("CASENO", S(c, "CASENO")), New JProperty("SEQNO", S(c, "SEQNO")),
                                                New JProperty("CLSUNI", p(1)), New JProperty("CLSYY", p(2)), New JProperty("FINISHED", S(c, "FINISHED"))))
            c("SENDED") = "1"
            For Each l As JObject In Rows("CLSWORKLIST_T", "CASENO", S(c, "CASENO")).Where(Function(x) S(x, "CLSYY") = "")
                l("CLSYY") = p(2)
                l("SENDED") = "1"
            Next
        Next
        Dim dTotal As Double = Num(p(3))
        Table("CLSVALUE").Add(New JObject(New JProperty("CLSUNI", p(1)), New JProperty("CLSYY", p(2)), New JProperty("CLSSUN", NumText(dSun)),
                                          New JProperty("CLSTOTAL", NumText(dTotal)),
                                          New JProperty("CLSWORKVAL", NumText(dTotal * CDbl(Program.Seed("workValueTimes")))),
                                          New JProperty("CLSDAT", p(4)), New JProperty("MOBILE", p(5)), New JProperty("EMAIL", p(6)),
                                          New JProperty("OP_USER", p(7)), New JProperty("CR_DATE", RocToday())))
        Return Answer("Y", "", cases.Count.ToString())
    End Function
End Module
