Imports System.Collections.Specialized
Imports System.IO
Imports System.Net
Imports System.Text

Namespace test_c1
    ''' <summary>
    ''' 以 multipart/form-data 上傳檔案:先送出各個文字欄位,再送出檔案本身。
    ''' </summary>
    Public Class Form1
        ''' <summary>
        ''' The whole multipart body is built in memory before the connection opens, so
        ''' ContentLength can be exact; the file is read fully into memory too.
        ''' </summary>
        Public Function UploadFileByHttpWebRequest(ByVal url As String, ByVal filePath As String, ByVal fileField As String,
                                                   ByVal contentType As String, ByVal fields As NameValueCollection) As String
            ' The "N" format gives 32 hex digits with no dashes, making it unlikely that the
            ' boundary text appears inside a value or the file bytes.
            Dim boundary As String = "----" & Guid.NewGuid().ToString("N")
            Dim body As New MemoryStream
            Dim Write = Sub(s As String)
                            Dim b As Byte() = Encoding.UTF8.GetBytes(s)
                            body.Write(b, 0, b.Length)
                        End Sub
            For Each sKey As String In fields.Keys
                ' A key with several values yields them comma-joined, as one part.
                Write("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & sKey & """" & vbCrLf & vbCrLf & fields(sKey) & vbCrLf)
            Next
            ' Only the bare name is sent, e.g. "C:\a\b.txt" gives "b.txt".
            Write("--" & boundary & vbCrLf & "Content-Disposition: form-data; name=""" & fileField & """; filename=""" & Path.GetFileName(filePath) & """" & vbCrLf &
                  "Content-Type: " & contentType & vbCrLf & vbCrLf)
            Dim fileBytes As Byte() = File.ReadAllBytes(filePath)
            body.Write(fileBytes, 0, fileBytes.Length)
            ' The leading CRLF ends the file data; the "--" after the boundary closes the body.
            Write(vbCrLf & "--" & boundary & "--" & vbCrLf)

            Dim request As HttpWebRequest = WebRequest.Create(url)
            request.Method = "POST"
            request.ContentType = "multipart/form-data; boundary=" & boundary
            ' This must be set before GetRequestStream is called.
            request.ContentLength = body.Length
            Using rs As Stream = request.GetRequestStream()
                body.WriteTo(rs)
            End Using
            ' The reply is decoded as UTF-8 whatever charset the server declares.
            Using response As WebResponse = request.GetResponse(), reader As New StreamReader(response.GetResponseStream(), Encoding.UTF8)
                Return reader.ReadToEnd()
            End Using
        End Function
    End Class
End Namespace
