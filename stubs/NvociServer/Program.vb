' Stand-in for the county's NVOCI server, which cannot be had here. It does the server's work in memory:
' SOAP sendJsonStr at /NVOCI/services/NvociWebService (Functions.vb), the zip channels
' /NVOCI/Download/<F>.zip and /NVOCI/upLoadAction.do, /clsvalue/api/..., /api/getToken,
' /publicapi/clsvalue/UploadAction{,2}, the county list /NVOCI/DownloadPAS.txt,
' /NVOCI/ProgramUpdata/ProgramUpdata.zip (built from the folder ProgramUpdata beside the seed) and plain pages
' for the browser links. Reference data comes from seed.json.
'
' Start: mono stubs/NvociServer/bin/Debug/net48/NvociServer.exe [port] [seed file]
'        (port also from NVOCI_PORT, default 18080; seed also from NVOCI_SEED, default stubs/NvociServer/seed.json)
' It listens on 127.0.0.1 only and answers any Host header and proxy-style (absolute-URI) request lines,
' so with http_proxy=http://127.0.0.1:PORT the program's fixed addresses reach it and are never dialled.
'
' Inspecting the store (plain GET):
'   /stub/store/<TABLE>  the stored rows as a JSON array. Tables: CLSWORK_T, CLSWORKLIST_T, CLSMON_HIST,
'                        CLSWORKINDEXKEY, CLSVALUE (yearly declarations), CLSVALUE_T (declared cases), PROMISE
'                        (first-time agreements), LOCKING, FILES (uploaded files: No, KIND, FILENAME, FIELD,
'                        INDEX_KEY, OP_USER, LENGTH), UPLOADS (upload zips: F, TEXT)
'   /stub/files/<No>     the bytes of an uploaded file (UploadAction, UploadAction2, upload.do)
Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Threading
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class Request
    Public Method As String
    Public Path As String
    Public Query As New Specialized.NameValueCollection
    Public Headers As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
    Public Body As Byte() = New Byte() {}

    Public Function Header(ByVal sName As String) As String
        If Headers.ContainsKey(sName) Then Return Headers(sName)
        Return ""
    End Function
End Class

Public Class Reply
    Public Status As Integer = 200
    Public ContentType As String = "text/plain; charset=utf-8"
    Public Body As Byte() = New Byte() {}

    Public Sub New(ByVal sText As String, Optional ByVal sContentType As String = "text/plain; charset=utf-8", Optional ByVal iStatus As Integer = 200)
        Body = New UTF8Encoding(False).GetBytes(sText)
        ContentType = sContentType
        Status = iStatus
    End Sub

    Public Sub New(ByVal bBody As Byte(), ByVal sContentType As String)
        Body = bBody
        ContentType = sContentType
    End Sub
End Class

Public Module Program
    Public Port As Integer = 18080
    Public Seed As JObject
    Public SeedDir As String
    Public ReadOnly Gate As New Object

    Public Sub Main(ByVal args As String())
        Dim sPort As String = If(args.Length > 0, args(0), Environment.GetEnvironmentVariable("NVOCI_PORT"))
        If Not String.IsNullOrEmpty(sPort) Then Port = CInt(sPort)
        Dim sSeed As String = If(args.Length > 1, args(1), Environment.GetEnvironmentVariable("NVOCI_SEED"))
        If String.IsNullOrEmpty(sSeed) Then sSeed = FindDefaultSeed()
        SeedDir = Path.GetDirectoryName(Path.GetFullPath(sSeed))
        Seed = JObject.Parse(File.ReadAllText(sSeed, Encoding.UTF8))
        Store.Load()

        Dim listener As New TcpListener(IPAddress.Loopback, Port)
        listener.Start()
        Console.WriteLine("NVOCI stand-in server on http://127.0.0.1:" & Port & "/ (seed " & sSeed & ")")
        Do
            Dim client As TcpClient = listener.AcceptTcpClient()
            ThreadPool.QueueUserWorkItem(Sub() Serve(client))
        Loop
    End Sub

    '預設種子檔: 程式上層資料夾 (bin/Debug/net48 之上) 的 seed.json
    Private Function FindDefaultSeed() As String
        Dim sDir As String = AppDomain.CurrentDomain.BaseDirectory
        For i As Integer = 0 To 5
            If File.Exists(Path.Combine(sDir, "seed.json")) Then Return Path.Combine(sDir, "seed.json")
            sDir = Path.GetDirectoryName(sDir.TrimEnd(Path.DirectorySeparatorChar))
            If sDir Is Nothing Then Exit For
        Next
        Throw New FileNotFoundException("seed.json not found above " & AppDomain.CurrentDomain.BaseDirectory)
    End Function

    Private Sub Serve(ByVal client As TcpClient)
        Try
            Using client
                Dim ns As NetworkStream = client.GetStream()
                Dim req As Request = ReadRequest(ns)
                If req Is Nothing Then Exit Sub
                Dim rep As Reply
                Try
                    SyncLock Gate
                        rep = Route(req)
                    End SyncLock
                Catch ex As Exception
                    Console.WriteLine(req.Method & " " & req.Path & ": " & ex.ToString())
                    rep = New Reply(ex.Message, , 500)
                End Try
                Console.WriteLine(req.Method & " " & req.Path & " -> " & rep.Status)
                Dim head As String = "HTTP/1.1 " & rep.Status & " " & If(rep.Status = 200, "OK", If(rep.Status = 404, "Not Found", "Error")) & vbCrLf &
                    "Content-Type: " & rep.ContentType & vbCrLf & "Content-Length: " & rep.Body.Length & vbCrLf & "Connection: close" & vbCrLf & vbCrLf
                Dim bHead As Byte() = Encoding.ASCII.GetBytes(head)
                ns.Write(bHead, 0, bHead.Length)
                ns.Write(rep.Body, 0, rep.Body.Length)
                ns.Flush()
                client.Client.Shutdown(SocketShutdown.Send)
            End Using
        Catch ex As Exception
            Console.WriteLine("connection: " & ex.Message)
        End Try
    End Sub

    Private Function ReadLine(ByVal ns As Stream) As String
        Dim buf As New MemoryStream
        Do
            Dim b As Integer = ns.ReadByte()
            If b < 0 Then
                If buf.Length = 0 Then Return Nothing
                Exit Do
            End If
            If b = 10 Then Exit Do
            If b <> 13 Then buf.WriteByte(CByte(b))
        Loop
        Return Encoding.UTF8.GetString(buf.ToArray())
    End Function

    Private Sub ReadExactly(ByVal ns As Stream, ByVal buf As MemoryStream, ByVal iCount As Integer)
        Dim chunk(8191) As Byte
        Do While iCount > 0
            Dim n As Integer = ns.Read(chunk, 0, Math.Min(chunk.Length, iCount))
            If n <= 0 Then Exit Do
            buf.Write(chunk, 0, n)
            iCount -= n
        Loop
    End Sub

    Private Function ReadRequest(ByVal ns As NetworkStream) As Request
        Dim sLine As String = ReadLine(ns)
        If String.IsNullOrEmpty(sLine) Then Return Nothing
        Dim parts As String() = sLine.Split(" "c)
        Dim req As New Request With {.Method = parts(0).ToUpperInvariant()}
        Do
            Dim h As String = ReadLine(ns)
            If String.IsNullOrEmpty(h) Then Exit Do
            Dim i As Integer = h.IndexOf(":"c)
            If i > 0 Then req.Headers(h.Substring(0, i).Trim()) = h.Substring(i + 1).Trim()
        Loop
        '代理伺服器形式的請求列 (http://host/path) 只取路徑
        Dim sTarget As String = parts(1)
        If sTarget.StartsWith("http://", StringComparison.OrdinalIgnoreCase) Then sTarget = New Uri(sTarget).PathAndQuery
        Dim q As Integer = sTarget.IndexOf("?"c)
        If q >= 0 Then
            req.Query = Web.HttpUtility.ParseQueryString(sTarget.Substring(q + 1), Encoding.UTF8)
            sTarget = sTarget.Substring(0, q)
        End If
        req.Path = Uri.UnescapeDataString(sTarget)

        If req.Header("Expect").Equals("100-continue", StringComparison.OrdinalIgnoreCase) Then
            Dim bCont As Byte() = Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue" & vbCrLf & vbCrLf)
            ns.Write(bCont, 0, bCont.Length)
        End If
        Dim body As New MemoryStream
        If req.Header("Transfer-Encoding").Equals("chunked", StringComparison.OrdinalIgnoreCase) Then
            Do
                Dim iSize As Integer = Convert.ToInt32(ReadLine(ns).Split(";"c)(0).Trim(), 16)
                If iSize = 0 Then Exit Do
                ReadExactly(ns, body, iSize)
                ReadLine(ns)
            Loop
            Do While Not String.IsNullOrEmpty(ReadLine(ns))
            Loop
        ElseIf req.Header("Content-Length") <> "" Then
            ReadExactly(ns, body, CInt(req.Header("Content-Length")))
        End If
        req.Body = body.ToArray()
        Return req
    End Function

    Private Function JsonReply(ByVal obj As JToken) As Reply
        Return New Reply(obj.ToString(Formatting.None), "application/json; charset=utf-8")
    End Function

    Private Function Result(ByVal sResult As String, ByVal sMessage As String, Optional ByVal data As JToken = Nothing) As Reply
        Return JsonReply(New JObject(New JProperty("result", sResult), New JProperty("message", sMessage),
                                     New JProperty("data", If(data, New JArray()))))
    End Function

    Private Function Html(ByVal sTitle As String, ByVal sBody As String) As Reply
        Return New Reply("<html><head><meta charset=""utf-8""><title>" & Web.HttpUtility.HtmlEncode(sTitle) & "</title></head><body><h1>" &
                         Web.HttpUtility.HtmlEncode(sTitle) & "</h1>" & sBody & "</body></html>", "text/html; charset=utf-8")
    End Function

    Public Function Route(ByVal req As Request) As Reply
        Dim p As String = req.Path
        If p.Equals("/NVOCI/services/NvociWebService", StringComparison.OrdinalIgnoreCase) AndAlso req.Method = "POST" Then
            Return Functions.Soap(req.Body)
        ElseIf p.StartsWith("/NVOCI/Download/", StringComparison.OrdinalIgnoreCase) Then
            Dim sName As String = Path.GetFileNameWithoutExtension(p)
            If Store.Downloads.ContainsKey(sName) Then Return New Reply(Store.Downloads(sName), "application/zip")
            Return New Reply("no such file", , 404)
        ElseIf p.Equals("/NVOCI/upLoadAction.do", StringComparison.OrdinalIgnoreCase) Then
            For Each part As FormPart In FormPart.Parse(req)
                If part.FileName <> "" Then Store.SaveUpload(part.FileName, part.Data)
            Next
            Return New Reply("success")
        ElseIf p.Equals("/NVOCI/upload.do", StringComparison.OrdinalIgnoreCase) Then
            Dim parts As List(Of FormPart) = FormPart.Parse(req)
            For Each part As FormPart In parts
                If part.FileName <> "" Then Store.SaveFile("upload.do", part, FormPart.Field(parts, "caseno"), "")
            Next
            Return New Reply("success")
        ElseIf p.Equals("/NVOCI/DownloadPAS.txt", StringComparison.OrdinalIgnoreCase) Then
            Dim list As New List(Of String)
            For Each c As JObject In Seed("counties")
                list.Add(c("code").ToString() & "@" & c("name").ToString() & "@127.0.0.1:" & Port)
            Next
            Return New Reply(Encoding.Default.GetBytes(String.Join(";", list)), "text/plain")
        ElseIf p.Equals("/NVOCI/ProgramUpdata/ProgramUpdata.zip", StringComparison.OrdinalIgnoreCase) Then
            Return New Reply(Store.ProgramUpdataZip(), "application/zip")
        ElseIf p.StartsWith("/clsvalue/api/", StringComparison.OrdinalIgnoreCase) Then
            Return Api(req, p.Substring("/clsvalue/api/".Length))
        ElseIf p.Equals("/api/getToken", StringComparison.OrdinalIgnoreCase) Then
            Dim sToken As String = Guid.NewGuid().ToString("N")
            Store.Tokens.Add(sToken)
            Return JsonReply(New JObject(New JProperty("token", sToken)))
        ElseIf p.Equals("/publicapi/clsvalue/UploadAction", StringComparison.OrdinalIgnoreCase) OrElse
               p.Equals("/publicapi/clsvalue/UploadAction2", StringComparison.OrdinalIgnoreCase) Then
            Dim parts As List(Of FormPart) = FormPart.Parse(req)
            If Not Store.Tokens.Contains(FormPart.Field(parts, "token")) Then Return New Reply("token 錯誤")
            Dim filePart As FormPart = parts.Find(Function(x) x.Name = "upfile0")
            If filePart Is Nothing Then Return New Reply("沒有上傳檔案 upfile0")
            Store.SaveFile(p.Substring(p.LastIndexOf("/"c) + 1), filePart, FormPart.Field(parts, "index_key"), FormPart.Field(parts, "op_user"))
            Return New Reply("success")
        ElseIf p.Equals("/login/setright", StringComparison.OrdinalIgnoreCase) Then
            Return Html("權限申請", "<p>憑證序號 " & Web.HttpUtility.HtmlEncode(req.Query("id")) & " (type " & Web.HttpUtility.HtmlEncode(req.Query("type")) & "): " &
                        If(Functions.FindWhitelist(req.Query("id"), "") IsNot Nothing, "已在白名單", "不在白名單") & "</p>")
        ElseIf p.Equals("/clsvalue/hidform", StringComparison.OrdinalIgnoreCase) Then
            Return Html("營造業承攬工程申報", "<p>NVOCI 伺服器替代品</p>")
        ElseIf p.StartsWith("/clsvalue/annexUpload/", StringComparison.OrdinalIgnoreCase) Then
            Return AnnexPage(req, p.Substring("/clsvalue/annexUpload/".Length).Split("/"c))
        ElseIf p.StartsWith("/stub/store/", StringComparison.OrdinalIgnoreCase) Then
            Return JsonReply(Store.Table(p.Substring("/stub/store/".Length)))
        ElseIf p.StartsWith("/stub/files/", StringComparison.OrdinalIgnoreCase) Then
            Dim iNo As Integer = CInt(p.Substring("/stub/files/".Length))
            If iNo < 1 OrElse iNo > Store.FileBytes.Count Then Return New Reply("no such file", , 404)
            Return New Reply(Store.FileBytes(iNo - 1), "application/octet-stream")
        End If
        Return New Reply("not found: " & p, , 404)
    End Function

    '附件上傳及瀏覽頁: annexUpload/<類別>/<Base64 鍵值>
    Private Function AnnexPage(ByVal req As Request, ByVal parts As String()) As Reply
        Dim sKey As String = ""
        Try
            sKey = Encoding.UTF8.GetString(Convert.FromBase64String(parts(1)))
        Catch ex As Exception
            sKey = If(parts.Length > 1, parts(1), "")
        End Try
        If Not Store.Tokens.Contains(req.Query("token")) Then Return Html("附件上傳", "<p>token 錯誤</p>")
        Dim sb As New StringBuilder("<p>類別 " & Web.HttpUtility.HtmlEncode(parts(0)) & ", 鍵值 " & Web.HttpUtility.HtmlEncode(sKey) & ", 縣市 " &
                                    Web.HttpUtility.HtmlEncode(req.Query("bmpas")) & "</p><ul>")
        For Each f As JObject In Store.Table("FILES")
            If f("INDEX_KEY").ToString() = sKey Then sb.Append("<li>" & Web.HttpUtility.HtmlEncode(f("FILENAME").ToString()) & "</li>")
        Next
        Return Html("附件上傳", sb.ToString() & "</ul>")
    End Function

    '/clsvalue/api/...: 登入時的憑證檢查,回覆 {result, message, data}
    Private Function Api(ByVal req As Request, ByVal sRest As String) As Reply
        Dim seg As String() = sRest.Split("/"c)
        Dim sType As String = If(req.Query("type"), "")
        If sRest.StartsWith("valid/isValidDate/", StringComparison.OrdinalIgnoreCase) Then
            If CLng(seg(2)) >= CLng(Functions.RocToday()) Then Return Result("Y", "")
            Return Result("N", "憑證已過期")
        ElseIf sRest.Equals("valid/isFirst/CLS", StringComparison.OrdinalIgnoreCase) Then
            Dim sData As String = If(req.Query("data"), "")
            Dim sSerial As String = sData.Split("_"c)(0)
            For Each r As JObject In Store.Table("PROMISE")
                If r("SERIAL").ToString().Equals(sSerial, StringComparison.OrdinalIgnoreCase) Then Return Result("Y", "")
            Next
            Return Result("N", "尚未首次約定")
        ElseIf sRest.StartsWith("valid/hasRight/", StringComparison.OrdinalIgnoreCase) Then
            If Functions.FindWhitelist(seg(2), "") IsNot Nothing Then Return Result("Y", "")
            Return Result("N", "無使用權限")
        ElseIf sRest.StartsWith("valid/isWhitlist/CLS/", StringComparison.OrdinalIgnoreCase) Then
            If Functions.FindWhitelist(seg(3), sType) IsNot Nothing Then Return Result("Y", "")
            Return Result("N", "不在白名單")
        ElseIf sRest.StartsWith("list/Whitelist/CLS/", StringComparison.OrdinalIgnoreCase) Then
            Dim w As JObject = Functions.FindWhitelist(seg(3), sType)
            If w Is Nothing Then Return Result("N", "不在白名單")
            Return Result("Y", "", w("firms"))
        ElseIf sRest.Equals("data/add/CLS", StringComparison.OrdinalIgnoreCase) Then
            Dim arr As JArray = JArray.Parse(Encoding.UTF8.GetString(Convert.FromBase64String(req.Query("data"))))
            For Each o As JObject In arr
                Dim sSerial As String = If(o("CertSerialNnumber"), "").ToString()
                If sSerial = "" Then Return Result("N", "缺少憑證序號")
                Dim row As New JObject(New JProperty("SERIAL", sSerial), New JProperty("TYPE", If(o("sr0"), "").ToString()))
                For Each prop As JProperty In o.Properties()
                    If prop.Name <> "CertSerialNnumber" Then row(prop.Name) = prop.Value
                Next
                Try
                    row("Name") = Encoding.UTF8.GetString(Convert.FromBase64String(o("Name").ToString()))
                Catch ex As Exception
                End Try
                Store.Table("PROMISE").Add(row)
            Next
            Return Result("Y", "")
        End If
        Return Result("N", "未知的功能 " & sRest)
    End Function
End Module

'multipart/form-data 的一段
Public Class FormPart
    Public Name As String = ""
    Public FileName As String = ""
    Public Data As Byte()

    Public Shared Function Field(ByVal parts As List(Of FormPart), ByVal sName As String) As String
        Dim f As FormPart = parts.Find(Function(x) x.Name = sName AndAlso x.FileName = "")
        If f Is Nothing Then Return ""
        Return Encoding.UTF8.GetString(f.Data)
    End Function

    Public Shared Function Parse(ByVal req As Request) As List(Of FormPart)
        Dim list As New List(Of FormPart)
        Dim sType As String = req.Header("Content-Type")
        Dim i As Integer = sType.IndexOf("boundary=", StringComparison.OrdinalIgnoreCase)
        If i < 0 Then Return list
        Dim sBoundary As String = "--" & sType.Substring(i + 9).Trim().Trim(""""c)
        '以 Latin-1 對照位元組,找分隔線位置
        Dim latin As Encoding = Encoding.GetEncoding(28591)
        Dim sBody As String = latin.GetString(req.Body)
        Dim iPos As Integer = sBody.IndexOf(sBoundary)
        Do While iPos >= 0
            Dim iStart As Integer = iPos + sBoundary.Length
            If sBody.Substring(iStart, Math.Min(2, sBody.Length - iStart)) = "--" Then Exit Do
            iStart += 2
            Dim iNext As Integer = sBody.IndexOf(vbCrLf & sBoundary, iStart)
            If iNext < 0 Then Exit Do
            Dim iHeadEnd As Integer = sBody.IndexOf(vbCrLf & vbCrLf, iStart)
            Dim sHead As String = Encoding.UTF8.GetString(req.Body, iStart, iHeadEnd - iStart)
            Dim part As New FormPart
            For Each sAttr As String In sHead.Split(New String() {";", vbCrLf}, StringSplitOptions.RemoveEmptyEntries)
                Dim a As String = sAttr.Trim()
                If a.StartsWith("name=") Then part.Name = a.Substring(5).Trim(""""c)
                If a.StartsWith("filename=") Then part.FileName = a.Substring(9).Trim(""""c)
            Next
            Dim iData As Integer = iHeadEnd + 4
            part.Data = New Byte(iNext - iData - 1) {}
            Array.Copy(req.Body, iData, part.Data, 0, part.Data.Length)
            list.Add(part)
            iPos = iNext + 2
        Loop
        Return list
    End Function
End Class
