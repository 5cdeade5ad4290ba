Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports Ionic.Zip
Imports System.IO
Imports System.Web
Imports System.Net
Imports System.Text
Imports System.Windows.Forms

''' <summary>
''' Helper class shared by the client forms. The network methods first set the process-wide proxy
''' from the registry and read the server host from the registry. They then post positional JSON
''' parameters through the generated SOAP client, upload zipped files, or send plain HTTP GETs whose
''' JSON reply fills ByRef status and message strings. Each method reports failure in its own way:
''' some by return value, some by message box and some by letting the exception reach the caller.
''' </summary>
Public Class publicLib
    ''' <summary>
    ''' Extraction folder of the last CallZipText run, kept with a trailing backslash. It stays
    ''' empty until that method has run on this instance.
    ''' </summary>
    Private tmpDir1 As String = ""
    ''' <summary>
    ''' Folder of the running executable. Every temp, download and extraction folder used below is
    ''' built beneath it, so the process needs write access there.
    ''' </summary>
    Private SystemPath As String

    ''' <summary>
    ''' Read once at construction, so all paths built later by this instance share the same base
    ''' even if the working directory changes.
    ''' </summary>
    Public Sub New()
        SystemPath = System.Windows.Forms.Application.StartupPath
    End Sub

    ''' <summary>
    ''' 取得系統Proxy
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CallWebServices_Proxy()
        ''取得系統Proxy
        If Not GetRegistry_ProxyIP.Equals("無ProxyIP") And Not GetRegistry_ProxyPort.Equals("無ProxyPort") Then
            ' Reached only when both registry values differ from their fallback strings, that is,
            ' when ProxyIP and ProxyPort both exist under the key. CStr and CInt turn the registry
            ' objects into host and port, and a port that is not numeric throws
            ' InvalidCastException to the caller. Each getter rereads the registry, so values
            ' changed while the program runs take effect at the next network call.
            Dim myProxy = New System.Net.WebProxy(CStr(GetRegistry_ProxyIP), CInt(GetRegistry_ProxyPort))
            ' Default credentials send the logged-on Windows user's identity to the proxy when it
            ' asks for authentication, so no password is kept by this class.
            myProxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            ' GlobalProxySelection.Select replaces the process-wide default proxy. The network
            ' methods call this before building each request so that the request picks up the
            ' proxy chosen here.
            System.Net.GlobalProxySelection.Select = myProxy
        Else
            ' Without a registry proxy, the system's configured proxy settings are used instead.
            ' The same default credentials are attached, so both branches behave alike towards an
            ' authenticating proxy.
            Dim myProxy = System.Net.WebProxy.GetDefaultProxy
            myProxy.Credentials = System.Net.CredentialCache.DefaultCredentials
            System.Net.GlobalProxySelection.Select = myProxy
        End If
    End Sub
    ''' <summary>
    ''' Returns the ProxyPort value as an Object holding a string, or the fallback text when the
    ''' value is missing under an existing key. CallWebServices_Proxy compares against that exact
    ''' fallback to decide whether a port was set.
    ''' </summary>
    Public Function GetRegistry_ProxyPort()
        ' WOW64 picks the Wow6432Node path on a 64-bit system. Every registry reader in this class
        ' makes the same choice, so they all read from one location.
        If WOW64() Then
            Dim sProxyPort As String = ""
            sProxyPort = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "ProxyPort", "無ProxyPort")
            Return sProxyPort
        Else
            Dim sProxyPort As String = ""
            sProxyPort = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "ProxyPort", "無ProxyPort")
            Return sProxyPort
        End If
    End Function
    ''' <summary>
    ''' Same lookup as GetRegistry_ProxyPort, for the ProxyIP value. The fallback text differs, so
    ''' each value can be tested for absence on its own.
    ''' </summary>
    Public Function GetRegistry_ProxyIP()
        If WOW64() Then
            Dim sProxyIP As String = ""
            sProxyIP = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "ProxyIP", "無ProxyIP")
            Return sProxyIP
        Else
            Dim sProxyIP As String = ""
            sProxyIP = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "ProxyIP", "無ProxyIP")
            Return sProxyIP
        End If
    End Function
    ''' <summary>
    ''' Returns True when every character of the text has an Asc code between 1 and 254. An empty
    ''' string never enters the loop and so returns True.
    ''' </summary>
    Public Function CheckInputCharType(ByVal stud_no As String) As Boolean
        CheckInputCharType = True
        Dim iAsc As Integer
        Dim ichar As Integer
        ' Scans from the last character back to the first. Mid is 1-based, so ichar runs from Len
        ' down to 1, and the first character outside the range stops the scan.
        For ichar = Len(stud_no) To 1 Step -1
            iAsc = Asc(Mid(stud_no, ichar, 1))
            ' Asc gives the character's code in the system code page. Characters that the code
            ' page stores in two bytes come back outside 0..255 and fail, as do codes 0 and 255.
            ' For "A1" both codes (65 and 49) pass and the result stays True.
            If iAsc > 0 And iAsc < 255 Then
                Continue For
            End If
            CheckInputCharType = False
            Exit For
        Next ichar
    End Function
    ''' <summary>
    ''' Removes the folder with all its files and subfolders. A folder that does not exist is left
    ''' alone, so calling this twice does no harm. Deletion errors, such as a locked file, propagate
    ''' to the caller.
    ''' </summary>
    Public Sub DelTempTxt(ByVal stmpDir As String)
        If System.IO.Directory.Exists(stmpDir) = True Then
            My.Computer.FileSystem.DeleteDirectory(stmpDir, FileIO.DeleteDirectoryOption.DeleteAllContents)
        End If
    End Sub
    ''' <summary>
    ''' Detects 64-bit Windows through the CommonProgramFiles(x86) environment variable, which is
    ''' defined there. The answer decides which registry path every reader in this class uses.
    ''' </summary>
    Public Function WOW64() As Boolean
        ' GetEnvironmentVariable returns Nothing for an unset variable, and VB's = treats Nothing
        ' as equal to "". An absent variable therefore gives False rather than an exception.
        If Not System.Environment.GetEnvironmentVariable("CommonProgramFiles(x86)") = "" Then
            Return True
        End If
        Return False
    End Function
    ''' <summary>
    ''' Builds a unique name by appending a fresh GUID, with its hyphens removed, to the given
    ''' prefix. Two calls with the same prefix therefore give different names.
    ''' </summary>
    Public Function GetDataFileName(ByVal sCLSUNI As String)
        Dim iNewValue As String = System.Guid.NewGuid.ToString()
        ' A GUID string has 36 characters, 4 of them hyphens, so the suffix is 32 hexadecimal
        ' characters. A prefix of 8 characters yields a 40-character name.
        Return sCLSUNI & iNewValue.Replace("-", "")
    End Function

    ''' <summary>
    ''' Builds the SOAP endpoint used by the JSON call methods. Both WebService and WebServiceTest
    ''' are read from the same registry location, and the result is an http address made of the
    ''' chosen host plus the fixed service path.
    ''' </summary>
    Public Function GetRegistryWebServers()
        Dim strProgramCode As String = ""
        Dim strProgramCode_test As String = ""
        If WOW64() Then
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebServiceTest", "無WebServiceTest")
        Else
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebServiceTest", "無WebServiceTest")
        End If
        ' A WebServiceTest value, when present, takes priority over WebService. Each URL builder
        ' below that reads both values follows the same rule, so setting the test entry redirects
        ' them all without touching the main entry.
        If strProgramCode_test <> "無WebServiceTest" Then
            strProgramCode = "http://" & strProgramCode_test & "/NVOCI/services/NvociWebService"
        Else
            strProgramCode = "http://" & strProgramCode & "/NVOCI/services/NvociWebService"
        End If

        Return strProgramCode
    End Function
    Public Function GetRegistryWebServersName()
        Dim strProgramCode As String = ""
        Dim strProgramCode_test As String = ""
        If WOW64() Then
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebServiceTest", "無WebServiceTest")
        Else
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebServiceTest", "無WebServiceTest")
        End If
        ' Returns the value as read, or the fallback text when WebService is missing.
        Return strProgramCode
    End Function

    ''' <summary>
    ''' Base address for files offered for download. It ends with a slash, so CallZipText can append
    ''' a file name and ".zip" directly.
    ''' </summary>
    Public Function GetDrawDownloadUrl()
        Dim strProgramCode As String = ""
        Dim strProgramCode_test As String = ""
        If WOW64() Then
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebServiceTest", "無WebServiceTest")
        Else
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebServiceTest", "無WebServiceTest")
        End If
        If strProgramCode_test <> "無WebServiceTest" Then
            strProgramCode = "http://" & strProgramCode_test & "/NVOCI/Download/"
        Else
            strProgramCode = "http://" & strProgramCode & "/NVOCI/Download/"
        End If

        Return strProgramCode
    End Function
    ''' <summary>
    ''' Address of a single fixed update archive on the chosen host, picked by the same test-host
    ''' rule.
    ''' </summary>
    Public Function GetProgramUpdataUrl()
        Dim strProgramCode As String = ""
        Dim strProgramCode_test As String = ""
        If WOW64() Then
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebServiceTest", "無WebServiceTest")
        Else
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebServiceTest", "無WebServiceTest")
        End If
        If strProgramCode_test <> "無WebServiceTest" Then
            strProgramCode = "http://" & strProgramCode_test & "/NVOCI/ProgramUpdata/ProgramUpdata.zip"
        Else
            strProgramCode = "http://" & strProgramCode & "/NVOCI/ProgramUpdata/ProgramUpdata.zip"
        End If

        Return strProgramCode
    End Function

    ''' <summary>
    ''' Upload target that SaveFileJson posts the zipped JSON files to.
    ''' </summary>
    Public Function GetupLoadActionUrl()
        Dim strProgramCode As String = ""
        Dim strProgramCode_test As String = ""
        If WOW64() Then
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebServiceTest", "無WebServiceTest")
        Else
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebServiceTest", "無WebServiceTest")
        End If
        If strProgramCode_test <> "無WebServiceTest" Then
            strProgramCode = "http://" & strProgramCode_test & "/NVOCI/upLoadAction.do"
        Else
            strProgramCode = "http://" & strProgramCode & "/NVOCI/upLoadAction.do"
        End If

        Return strProgramCode
    End Function

    ''' <summary>
    ''' Base address of the attachment upload folder. Like the download base, it ends with a slash
    ''' so a name can be appended directly.
    ''' </summary>
    Public Function GetuploadFormUrl()
        Dim strProgramCode As String = ""
        Dim strProgramCode_test As String = ""
        If WOW64() Then
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Wow6432Node\Nvoci", "WebServiceTest", "無WebServiceTest")
        Else
            strProgramCode = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebService", "無WebService")
            strProgramCode_test = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\Nvoci", "WebServiceTest", "無WebServiceTest")
        End If
        If strProgramCode_test <> "無WebServiceTest" Then
            strProgramCode = "http://" & strProgramCode_test & "/clsvalue/annexUpload/"
        Else
            strProgramCode = "http://" & strProgramCode & "/clsvalue/annexUpload/"
        End If

        Return strProgramCode
    End Function
    ''' <summary>
    ''' Returns today's date as digits in the Republic of China calendar: the year minus 1911, then
    ''' the month and the day, each padded to two digits.
    ''' </summary>
    Public Function GetToDate() As String
        Dim clock As Date = Date.Now
        ' A year value of 2023 becomes 112 and a month of 7 becomes "07", so the text starts
        ' "11207" before the padded day. The year part is not padded, so its width follows the
        ' value.
        Return clock.Year - 1911 & clock.Month.ToString.PadLeft(2, "0") & clock.Day.ToString().PadLeft(2, "0")
    End Function

    ''' <summary>
    ''' Downloads a named zip from the server's download folder into QueryDownload under the program
    ''' folder, extracts its entries into TempQueryDownload, and deletes the downloaded zip. The
    ''' extraction folder is kept in tmpDir1. Files from earlier runs stay in that folder unless
    ''' removed, for example with DelTempTxt.
    ''' </summary>
    Public Sub CallZipText(ByVal sFileName As String)
        ''取得系統Proxy
        CallWebServices_Proxy()

        Dim objZip As New CylaZa.LorradorWebService.LorradorWebServiceService
        objZip.Timeout = System.Threading.Timeout.Infinite
        objZip.Url = GetRegistryWebServers()

        ' The download folder is created on demand because DownloadFile needs an existing target
        ' directory.
        Dim tmpDir As String = SystemPath & "\QueryDownload"
        If System.IO.Directory.Exists(tmpDir) = False Then
            My.Computer.FileSystem.CreateDirectory(tmpDir)
        End If
        '下載壓縮檔到QueryDownload資料夾
        Dim QueryDownload As String = tmpDir & "\" & sFileName & ".zip"
        Dim oWebClient As New System.Net.WebClient
        ' The address is the download base plus the file name and ".zip". DownloadFile blocks
        ' until it finishes and throws WebException on a failed request, which leaves this method
        ' before any extraction.
        oWebClient.DownloadFile(GetDrawDownloadUrl() & sFileName & ".zip", QueryDownload)
        oWebClient.Dispose()

        If System.IO.File.Exists(QueryDownload) = True Then
            ' Entry names are decoded with the system's default ANSI code page, so archives
            ' written with that code page keep their non-ASCII file names.
            Using zipFileToExtract As New ZipFile(QueryDownload, System.Text.Encoding.Default)
                tmpDir1 = SystemPath & "\TempQueryDownload\"
                If System.IO.Directory.Exists(tmpDir1) = False Then
                    My.Computer.FileSystem.CreateDirectory(tmpDir1)
                End If
                ''解壓到此資料夾
                Dim sExtractBase As String = System.IO.Path.GetFullPath(tmpDir1)
                ' Each entry is checked before extraction, rather than extracting the whole
                ' archive at once, so a single entry can be skipped.
                For Each oEntry As ZipEntry In zipFileToExtract
                    ' Combine plus GetFullPath resolves ".." parts and rooted names, giving the
                    ' absolute path where the entry would land.
                    Dim sEntryTarget As String = System.IO.Path.GetFullPath(System.IO.Path.Combine(sExtractBase, oEntry.FileName))
                    ' Only entries whose resolved path starts with the extraction folder are
                    ' written. Because the base ends with a backslash, a name that resolves to a
                    ' sibling such as TempQueryDownloadX does not match. The comparison ignores
                    ' case, as Windows paths do. An entry named "..\a.txt" resolves above the base
                    ' and is skipped.
                    If sEntryTarget.StartsWith(sExtractBase, StringComparison.OrdinalIgnoreCase) Then
                        oEntry.Extract(tmpDir1)
                    End If
                Next
            End Using
            '刪除壓縮檔
            If System.IO.Directory.Exists(SystemPath & "\QueryDownload\") Then
                If System.IO.File.Exists(QueryDownload) Then
                    ' The zip is removed once extracted, so the next download of the same name
                    ' starts from a fresh file.
                    My.Computer.FileSystem.DeleteFile(QueryDownload)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Appends the JSON text as a line to FilePath.txt, zips that file to FilePath.zip and uploads
    ''' the zip to the upload action address. Returns an empty string on success or the exception
    ''' message on failure, so callers test for a non-empty result. The .txt and .zip are left on
    ''' disk for the caller to delete.
    ''' </summary>
    Public Function SaveFileJson(ByVal str As String, ByVal FilePath As String)
        Dim sError = ""
        Try
            '取得系統Proxy
            CallWebServices_Proxy()
            '1.先將Json字串寫入檔案
            Using fs As FileStream = New FileStream(FilePath & ".txt", FileMode.Append)
                ' The FileStream above uses FileMode.Append, which creates the file or adds to its
                ' end, so a leftover .txt with the same name would carry earlier lines into this
                ' upload. The text is written in the system default code page, not UTF-8.
                Using fsWriter As StreamWriter = New StreamWriter(fs, System.Text.Encoding.Default)
                    fsWriter.WriteLine(str)
                    fsWriter.Flush()
                End Using
            End Using
            '2.再將Txt 壓縮成ZIP檔
            Dim zip As New ZipFile
            ' BestCompression trades time for the smallest archive.
            zip.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
            zip.AddFile(FilePath & ".txt")
            Dim savePath As String = FilePath & ".zip"
            ' Save writes the archive at FilePath.zip, and the text file stays on disk beside it.
            zip.Save(savePath)

            ' UploadFile posts the zip with an empty user name and password, no progress dialog
            ' and a 500 millisecond connection timeout. A failed upload throws and ends up in the
            ' message returned below.
            My.Computer.Network.UploadFile(savePath, GetupLoadActionUrl, "", "", False, 500, FileIO.UICancelOption.DoNothing)

        Catch ex As Exception
            sError += ex.Message
        End Try
        ' An empty string means the write, the zip and the upload all completed.
        Return sError
    End Function

    ''' <summary>
    ''' Sends two positional parameters to the named server function. Each value goes into its own
    ''' WebServiceFunctionVo, so the list order is the order the server receives them. Status and
    ''' message come back through the ByRef arguments, and the reply's data is not returned.
    ''' </summary>
    Public Sub SetJsonDataParam2(ByVal sFunctionName As String, ByVal param1 As String,
                               ByVal param2 As String, ByRef sstatus As String, ByRef smsg As String)
        '***--交換網傳資料*********************************************************************
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo As New WebServiceFunctionVo
        WebServiceFunctionVo.param = param1
        DtaList.Add(WebServiceFunctionVo)
        Dim WebServiceFunctionVo2 As New WebServiceFunctionVo
        WebServiceFunctionVo2.param = param2
        DtaList.Add(WebServiceFunctionVo2)
        Call_WebService(DtaList, sFunctionName, sstatus, smsg)
    End Sub
    ''' <summary>
    ''' Same two-parameter request as SetJsonDataParam2, but returns the first element of the
    ''' reply's data through Call_WebServiceResult, which lets errors propagate.
    ''' </summary>
    Public Function SetJsonDataParam2Result(ByVal sFunctionName As String, ByVal param1 As String,
                                ByVal param2 As String, ByRef sstatus As String, ByRef smsg As String)
        '***--交換網傳資料***********************************************************************
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo As New WebServiceFunctionVo
        WebServiceFunctionVo.param = param1
        DtaList.Add(WebServiceFunctionVo)

        Dim WebServiceFunctionVo2 As New WebServiceFunctionVo
        WebServiceFunctionVo2.param = param2
        DtaList.Add(WebServiceFunctionVo2)

        Return Call_WebServiceResult(DtaList, sFunctionName, sstatus, smsg)
    End Function
    ''' <summary>
    ''' Sends three positional parameters in the order file name, user id, CLSUNI. This differs from
    ''' the order of the declared arguments, where CLSUNI comes before the user id.
    ''' </summary>
    Public Sub SetJsonDataParam(ByVal sFunctionName As String, ByVal sFileName As String, ByRef sstatus As String, ByRef smsg As String,
                                ByVal sWorkCLSUNI As String, ByVal sWorkUSERID As String)
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo1 As New WebServiceFunctionVo
        WebServiceFunctionVo1.param = sFileName
        DtaList.Add(WebServiceFunctionVo1)

        Dim WebServiceFunctionVo2 As New WebServiceFunctionVo
        WebServiceFunctionVo2.param = sWorkUSERID
        DtaList.Add(WebServiceFunctionVo2)

        Dim WebServiceFunctionVo3 As New WebServiceFunctionVo
        WebServiceFunctionVo3.param = sWorkCLSUNI
        DtaList.Add(WebServiceFunctionVo3)

        Call_WebService(DtaList, sFunctionName, sstatus, smsg)
    End Sub

    ''' <summary>
    ''' Sends eight positional parameters: the file name followed by the seven query values in their
    ''' declared order.
    ''' </summary>
    Public Sub SetJsonDataParam7(ByVal sFunctionName As String, ByVal sFileName As String, ByRef sstatus As String, ByRef smsg As String,
                                ByVal qCASENO As String, ByVal qCLSUNI As String, ByVal qWORKNAME As String, ByVal qP01_NAME As String, ByVal qFINISHED As String, ByVal qSENDED As String, ByVal qOP_USER As String)
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo1 As New WebServiceFunctionVo
        WebServiceFunctionVo1.param = sFileName
        DtaList.Add(WebServiceFunctionVo1)

        Dim WebServiceFunctionVo2 As New WebServiceFunctionVo
        WebServiceFunctionVo2.param = qCASENO
        DtaList.Add(WebServiceFunctionVo2)

        Dim WebServiceFunctionVo3 As New WebServiceFunctionVo
        WebServiceFunctionVo3.param = qCLSUNI
        DtaList.Add(WebServiceFunctionVo3)
        Dim WebServiceFunctionVo4 As New WebServiceFunctionVo
        WebServiceFunctionVo4.param = qWORKNAME
        DtaList.Add(WebServiceFunctionVo4)
        Dim WebServiceFunctionVo5 As New WebServiceFunctionVo
        WebServiceFunctionVo5.param = qP01_NAME
        DtaList.Add(WebServiceFunctionVo5)
        Dim WebServiceFunctionVo6 As New WebServiceFunctionVo
        WebServiceFunctionVo6.param = qFINISHED
        DtaList.Add(WebServiceFunctionVo6)
        Dim WebServiceFunctionVo7 As New WebServiceFunctionVo
        WebServiceFunctionVo7.param = qSENDED
        DtaList.Add(WebServiceFunctionVo7)
        Dim WebServiceFunctionVo8 As New WebServiceFunctionVo
        WebServiceFunctionVo8.param = qOP_USER
        DtaList.Add(WebServiceFunctionVo8)

        Call_WebService(DtaList, sFunctionName, sstatus, smsg)
    End Sub

    ''' <summary>
    ''' Serialises the parameter list to JSON and calls sendJsonStr on a SOAP client with the fixed
    ''' service name and the function name. It then reads status and msg from the JSON reply into
    ''' the ByRef arguments. Network errors, a reply that is not a JSON object, or a reply without
    ''' status or msg throw to the caller before the Try below.
    ''' </summary>
    Public Sub Call_WebService(ByRef DtaList As List(Of WebServiceFunctionVo), ByVal sFunctionName As String, ByRef sstatus As String, ByRef smsg As String)
        CallWebServices_Proxy()

        ' The list becomes a JSON array with one object per WebServiceFunctionVo, in list order.
        Dim neworderitemJson As String = JsonConvert.SerializeObject(DtaList)

        Dim objService As New CylaZa.LorradorWebService.LorradorWebServiceService()
        ' An infinite timeout makes the call wait as long as the server takes, so the calling
        ' thread blocks until a reply or a connection error.
        objService.Timeout = System.Threading.Timeout.Infinite
        ' Each call builds a new client and rereads the endpoint from the registry, so registry
        ' changes apply to the next call.
        objService.Url = GetRegistryWebServers()

        Dim ustr As String = ""
        ' The first argument is the same fixed service name in every SOAP call of this class;
        ' sFunctionName selects the function on the server.
        ustr = objService.sendJsonStr("NvociWebService", sFunctionName, neworderitemJson)
        ' DeserializeObject without a type returns a JObject for a JSON object. A reply that is an
        ' array or a plain value would fail this assignment.
        Dim RetObj As JObject = JsonConvert.DeserializeObject(ustr)
        sstatus = RetObj("status").ToString()
        smsg = RetObj("msg").ToString()

        ' Errors while reading the data part are swallowed. A reply whose data is missing or not
        ' an array therefore still leaves status and msg set for the caller.
        Try

            Dim myData As JToken = RetObj("data")
            Dim d1 As JArray = JsonConvert.DeserializeObject(myData.ToString())

            Dim smyData As String = ""
            If d1.Count <> 0 Then
                For i = 0 To d1.Count - 1
                    smyData = RetObj("data")(i)
                Next
            Else
                smyData = ""
            End If


        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Sends three positional parameters and returns the first data element through
    ''' Call_WebServiceResult.
    ''' </summary>
    Public Function SetJsonDataParam3(ByVal sFunctionName As String, ByVal param1 As String, ByVal param2 As String, ByVal param3 As String, ByRef sstatus As String, ByRef smsg As String)
        '***--交換網傳資料***********************************************************************
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo As New WebServiceFunctionVo
        WebServiceFunctionVo.param = param1
        DtaList.Add(WebServiceFunctionVo)

        Dim WebServiceFunctionVo2 As New WebServiceFunctionVo
        WebServiceFunctionVo2.param = param2
        DtaList.Add(WebServiceFunctionVo2)
        Dim WebServiceFunctionVo3 As New WebServiceFunctionVo
        WebServiceFunctionVo3.param = param3
        DtaList.Add(WebServiceFunctionVo3)

        Return Call_WebServiceResult(DtaList, sFunctionName, sstatus, smsg)
    End Function

    ''' <summary>
    ''' Same request as Call_WebService, but returns the reply's first data element: a JToken typed
    ''' as Object, or "" when data is an empty array. Nothing is caught here, so network errors, a
    ''' missing data field, or data that is not an array all throw to the caller.
    ''' </summary>
    Public Function Call_WebServiceResult(ByRef DtaList As List(Of WebServiceFunctionVo), ByVal sFunctionName As String, ByRef sstatus As String, ByRef smsg As String)
        ' Declared without a type, so Result is Object and so is the function's return type.
        Dim Result
        '取得系統Proxy
        CallWebServices_Proxy()

        Dim allJson As String = JsonConvert.SerializeObject(DtaList)

        Dim objService As New CylaZa.LorradorWebService.LorradorWebServiceService()
        objService.Timeout = System.Threading.Timeout.Infinite
        objService.Url = GetRegistryWebServers()

        Dim ustr As String = ""
        ustr = objService.sendJsonStr("NvociWebService", sFunctionName, allJson)

        Dim RetObj As JObject = JsonConvert.DeserializeObject(ustr)
        sstatus = RetObj("status").ToString()
        smsg = RetObj("msg").ToString()

        Dim myData As JToken = RetObj("data")
        ' The data token is turned back into text and parsed again. This works only when data is a
        ' JSON array, since the parsed result is cast to JArray.
        Dim d1 As JArray = JsonConvert.DeserializeObject(myData.ToString())

        ' The loop exits after its first pass, so only index 0 is used: data ["A","B"] returns the
        ' token for "A".
        If d1.Count <> 0 Then
            For i = 0 To d1.Count - 1
                Result = RetObj("data")(i)
                Exit For
            Next
        Else
            ' An empty data array yields an empty string rather than Nothing.
            Result = ""
        End If

        Return Result

    End Function

    ''' <summary>
    ''' Sends one parameter and keeps only the status and message from the reply.
    ''' </summary>
    Public Sub SetJsonDataParam1(ByVal sFunctionName As String, ByVal param1 As String, ByRef sstatus As String, ByRef smsg As String)
        '***--交換網傳資料********************************************************************
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo As New WebServiceFunctionVo
        WebServiceFunctionVo.param = param1
        DtaList.Add(WebServiceFunctionVo)

        Call_WebService(DtaList, sFunctionName, sstatus, smsg)
    End Sub

    ''' <summary>
    ''' Sends four positional parameters and returns the first data element, with errors propagating
    ''' from Call_WebServiceResult.
    ''' </summary>
    Public Function SetJsonDataParam4(ByVal sFunctionName As String, ByVal param1 As String, ByVal param2 As String, ByVal param3 As String, ByVal param4 As String, ByRef sstatus As String, ByRef smsg As String)
        '***--交換網傳資料***********************************************************************
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo As New WebServiceFunctionVo
        WebServiceFunctionVo.param = param1
        DtaList.Add(WebServiceFunctionVo)

        Dim WebServiceFunctionVo2 As New WebServiceFunctionVo
        WebServiceFunctionVo2.param = param2
        DtaList.Add(WebServiceFunctionVo2)
        Dim WebServiceFunctionVo3 As New WebServiceFunctionVo
        WebServiceFunctionVo3.param = param3
        DtaList.Add(WebServiceFunctionVo3)
        Dim WebServiceFunctionVo4 As New WebServiceFunctionVo
        WebServiceFunctionVo4.param = param4
        DtaList.Add(WebServiceFunctionVo4)

        Return Call_WebServiceResult(DtaList, sFunctionName, sstatus, smsg)
    End Function

    ''' <summary>
    ''' Calls a server function without parameters: the parameter JSON sent is an empty string, not
    ''' an empty array. The reply is handled as in Call_WebServiceResult, and errors propagate.
    ''' </summary>
    Public Function Call_WebServiceNoParamResult(ByVal sFunctionName As String, ByRef sstatus As String, ByRef smsg As String)
        Dim Result
        '取得系統Proxy
        CallWebServices_Proxy()

        Dim allJson As String = ""

        Dim objService As New CylaZa.LorradorWebService.LorradorWebServiceService()

        objService.Timeout = System.Threading.Timeout.Infinite
        objService.Url = GetRegistryWebServers()

        Dim ustr As String = ""
        ustr = objService.sendJsonStr("NvociWebService", sFunctionName, allJson)

        Dim RetObj As JObject = JsonConvert.DeserializeObject(ustr)
        sstatus = RetObj("status").ToString()
        smsg = RetObj("msg").ToString()

        Dim myData As JToken = RetObj("data")
        Dim d1 As JArray = JsonConvert.DeserializeObject(myData.ToString())

        If d1.Count <> 0 Then
            For i = 0 To d1.Count - 1
                Result = RetObj("data")(i)
                Exit For
            Next
        Else
            Result = ""
        End If

        Return Result
    End Function

    ''' <summary>
    ''' Sends three positional parameters through Call_WebServiceNoParam3Result, which shows errors
    ''' in a message box instead of throwing.
    ''' </summary>
    Public Function SetJsonDataParam3Result(ByVal sFunctionName As String, ByVal param1 As String, ByVal param2 As String, ByVal param3 As String, ByRef sstatus As String, ByRef smsg As String)
        '***--交換網傳資料**********************************************8****************************
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo As New WebServiceFunctionVo
        WebServiceFunctionVo.param = param1
        DtaList.Add(WebServiceFunctionVo)

        Dim WebServiceFunctionVo2 As New WebServiceFunctionVo
        WebServiceFunctionVo2.param = param2
        DtaList.Add(WebServiceFunctionVo2)
        Dim WebServiceFunctionVo3 As New WebServiceFunctionVo
        WebServiceFunctionVo3.param = param3
        DtaList.Add(WebServiceFunctionVo3)

        Return Call_WebServiceNoParam3Result(DtaList, sFunctionName, sstatus, smsg)
    End Function
    ''' <summary>
    ''' Sends five positional parameters, in declared order, through Call_WebServiceNoParam3Result.
    ''' </summary>
    Public Function SetJsonDataParam5Result(ByVal sFunctionName As String, ByVal param1 As String, ByVal param2 As String, ByVal param3 As String, ByVal param4 As String, ByVal param5 As String, ByRef sstatus As String, ByRef smsg As String)
        '***--交換網傳資料***********************************************8****************************
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo1 As New WebServiceFunctionVo
        WebServiceFunctionVo1.param = param1
        DtaList.Add(WebServiceFunctionVo1)

        Dim WebServiceFunctionVo2 As New WebServiceFunctionVo
        WebServiceFunctionVo2.param = param2
        DtaList.Add(WebServiceFunctionVo2)
        Dim WebServiceFunctionVo3 As New WebServiceFunctionVo
        WebServiceFunctionVo3.param = param3
        DtaList.Add(WebServiceFunctionVo3)
        Dim WebServiceFunctionVo4 As New WebServiceFunctionVo
        WebServiceFunctionVo4.param = param4
        DtaList.Add(WebServiceFunctionVo4)
        Dim WebServiceFunctionVo5 As New WebServiceFunctionVo
        WebServiceFunctionVo5.param = param5
        DtaList.Add(WebServiceFunctionVo5)

        Return Call_WebServiceNoParam3Result(DtaList, sFunctionName, sstatus, smsg)
    End Function

    ''' <summary>
    ''' Same request and first-element rule as Call_WebServiceResult, but the whole exchange sits
    ''' inside a Try. Any failure shows a message box, and the function then ends without a Return,
    ''' so the caller gets Nothing. An empty data array still gives "", so "" means the server had
    ''' no data and Nothing means an error occurred.
    ''' </summary>
    Public Function Call_WebServiceNoParam3Result(ByRef DtaList As List(Of WebServiceFunctionVo), ByVal sFunctionName As String, ByRef sstatus As String, ByRef smsg As String)
        Dim Result
        Try

            '取得系統Proxy
            CallWebServices_Proxy()

            Dim allJson As String = JsonConvert.SerializeObject(DtaList)

            Dim objService As New CylaZa.LorradorWebService.LorradorWebServiceService()

            objService.Timeout = System.Threading.Timeout.Infinite
            objService.Url = GetRegistryWebServers()

            Dim ustr As String = ""
            ustr = objService.sendJsonStr("NvociWebService", sFunctionName, allJson)

            Dim RetObj As JObject = JsonConvert.DeserializeObject(ustr)
            sstatus = RetObj("status").ToString()
            smsg = RetObj("msg").ToString()

            Dim myData As JToken = RetObj("data")
            Dim d1 As JArray = JsonConvert.DeserializeObject(myData.ToString())

            If d1.Count <> 0 Then
                For i = 0 To d1.Count - 1
                    Result = RetObj("data")(i)
                    Exit For
                Next
            Else
                Result = ""
            End If

            Return Result
        Catch ex As Exception
            ' The ByRef status and message keep whatever they held when the error struck. They
            ' hold the caller's own values if the request itself failed, and the server's values
            ' if reading data failed.
            MessageBox.Show("Call_WebServiceNoParam3Result 發生錯誤: " & ex.Message)
        End Try

    End Function
    ''' <summary>
    ''' Sends eight positional parameters in declared order and keeps only the status and message.
    ''' </summary>
    Public Sub SetJsonDataParamALL(ByVal sFunctionName As String, ByRef sstatus As String, ByRef smsg As String, ByVal param1 As String, ByVal param2 As String, ByVal param3 As String, ByVal param4 As String, ByVal param5 As String, ByVal param6 As String, ByVal param7 As String, ByVal param8 As String)
        '***--交換網傳資料***********************************************8****************************
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo1 As New WebServiceFunctionVo
        WebServiceFunctionVo1.param = param1
        DtaList.Add(WebServiceFunctionVo1)

        Dim WebServiceFunctionVo2 As New WebServiceFunctionVo
        WebServiceFunctionVo2.param = param2
        DtaList.Add(WebServiceFunctionVo2)
        Dim WebServiceFunctionVo3 As New WebServiceFunctionVo
        WebServiceFunctionVo3.param = param3
        DtaList.Add(WebServiceFunctionVo3)
        Dim WebServiceFunctionVo4 As New WebServiceFunctionVo
        WebServiceFunctionVo4.param = param4
        DtaList.Add(WebServiceFunctionVo4)
        Dim WebServiceFunctionVo5 As New WebServiceFunctionVo
        WebServiceFunctionVo5.param = param5
        DtaList.Add(WebServiceFunctionVo5)
        Dim WebServiceFunctionVo6 As New WebServiceFunctionVo
        WebServiceFunctionVo6.param = param6
        DtaList.Add(WebServiceFunctionVo6)
        Dim WebServiceFunctionVo7 As New WebServiceFunctionVo
        WebServiceFunctionVo7.param = param7
        DtaList.Add(WebServiceFunctionVo7)
        Dim WebServiceFunctionVo8 As New WebServiceFunctionVo
        WebServiceFunctionVo8.param = param8
        DtaList.Add(WebServiceFunctionVo8)

        Call_WebService(DtaList, sFunctionName, sstatus, smsg)
    End Sub

    ''' <summary>
    ''' Sends one parameter and returns the first data element. The result is Nothing after an error
    ''' and its message box, or "" when data is empty. getCLISNAME and Check_BLDCODE_UNLOCK depend
    ''' on these outcomes.
    ''' </summary>
    Public Function SetJsonDataParam1Result(ByVal sFunctionName As String, ByVal param1 As String, ByRef sstatus As String, ByRef smsg As String)
        '***--交換網傳資料***********************************************8****************************
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo As New WebServiceFunctionVo
        WebServiceFunctionVo.param = param1
        DtaList.Add(WebServiceFunctionVo)

        Return Call_WebServiceNoParam3Result(DtaList, sFunctionName, sstatus, smsg)
    End Function

    ''' <summary>
    ''' 轉CLSWORK_T Json檔 上傳到  Server
    ''' </summary>
    ''' <param name="sDataView"></param>
    ''' <remarks></remarks>
    Public Sub setCLSWORK_T_JsonAndToZip(ByRef sDataView As DataView, ByVal iCurrentRow As Integer, ByVal sFileName As String, ByVal sWorkUSERID_Name As String)
        ' Uploads one row of the view as a CLSWORK_T record. The row is mapped into a one-item
        ' list, serialised, and written and zipped under temp with the given name. SaveFileJson
        ' uploads it, and the .txt and .zip are then deleted. If mapping fails nothing is written;
        ' if SaveFileJson reports an error, the files stay in temp.
        Try
            Dim WebServiceAA As New List(Of Object)
            ' The mapper shows its own message on failure and returns False, and this method then
            ' does nothing more.
            If SetCLSWORK_T_Json_Web(sDataView, WebServiceAA, iCurrentRow, sWorkUSERID_Name) Then

                ' The list holds objects of the record type, so the JSON is an array of one
                ' record.
                Dim allJson As String = JsonConvert.SerializeObject(WebServiceAA)
                '產生檔案 實體.json
                '取得系統暫存路徑
                Dim tmpDir As String = SystemPath & "\temp"
                If System.IO.Directory.Exists(tmpDir) = False Then
                    My.Computer.FileSystem.CreateDirectory(tmpDir)
                End If
                Dim sRet As String = ""
                '壓縮透過zip

                '存檔
                Dim FilePath As String = SystemPath & "\temp\" & sFileName
                '存檔到temp中
                sRet = CStr(SaveFileJson(allJson, FilePath))
                ' On this path the files are left in temp. Because SaveFileJson appends, a retry
                ' under the same name would also include this attempt's line in the .txt.
                If sRet <> "" Then
                    MessageBox.Show("壓縮錯誤: " & sRet)
                    Exit Sub
                End If
                '上傳完 刪除temp中檔案
                Dim DeleFileStr As String = SystemPath & "\temp\" & sFileName & ".txt"
                ' The .txt is deleted after a successful upload, so a later call with the same
                ' file name starts with an empty file instead of appending to this one.
                If System.IO.Directory.Exists(SystemPath & "\temp\") Then
                    If System.IO.File.Exists(DeleFileStr) Then
                        My.Computer.FileSystem.DeleteFile(DeleFileStr)
                    End If
                End If

                ' The zip is removed as well, so temp keeps no file from this upload.
                Dim DeleFileStr1 As String = SystemPath & "\temp\" & sFileName & ".zip"
                If System.IO.Directory.Exists(SystemPath & "\temp\") Then
                    If System.IO.File.Exists(DeleFileStr1) Then
                        My.Computer.FileSystem.DeleteFile(DeleFileStr1)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("setJsonAndToZip 發生錯誤: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Maps row iCurrentRow of the view, counted in the view's current sort and filter order, into
    ''' one CLSWORK_T and adds it to PointList. Returns True on success. Any error shows a message
    ''' and returns False, for example a missing column, an index past the last row, a blank amount
    ''' or an empty status text. PointList is then unchanged, because the object is added only after
    ''' every field is set.
    ''' </summary>
    Public Function SetCLSWORK_T_Json_Web(ByRef sDataView As DataView, ByRef PointList As List(Of Object), ByVal iCurrentRow As Integer, ByVal sWorkUSERID_Name As String) As Boolean
        Dim RetB As Boolean = True
        Try

            Dim clsWORKOBJ As New CLSWORK_T
            ''WEB要放Json的資料
            clsWORKOBJ.CASENO = sDataView.Item(iCurrentRow)("案件編號").ToString
            clsWORKOBJ.SEQNO = sDataView.Item(iCurrentRow)("異動次數").ToString
            clsWORKOBJ.USERID = sDataView.Item(iCurrentRow)("使用者帳號").ToString
            clsWORKOBJ.CLSUNI = sDataView.Item(iCurrentRow)("營造業登記證號").ToString
            clsWORKOBJ.INDEX_KEY = ""
            clsWORKOBJ.LICENSE_DESC = sDataView.Item(iCurrentRow)("建造執照中文").ToString
            clsWORKOBJ.WORKNAME = sDataView.Item(iCurrentRow)("工程名稱").ToString
            clsWORKOBJ.WORKAREA = sDataView.Item(iCurrentRow)("工程地點").ToString
            ' CDbl parses the text with the current culture. A blank or DBNull cell gives "" and
            ' throws, which sends the method to the Catch.
            clsWORKOBJ.MONEY_A = CDbl(sDataView.Item(iCurrentRow)("契約金額").ToString)
            clsWORKOBJ.MONEY_B = CDbl(sDataView.Item(iCurrentRow)("非屬營造業營業範圍之承攬金額").ToString)
            clsWORKOBJ.MONEY_C = CDbl(sDataView.Item(iCurrentRow)("轉交金額").ToString)
            clsWORKOBJ.MONEY_D = CDbl(sDataView.Item(iCurrentRow)("已估驗金額").ToString)
            clsWORKOBJ.P01_NAME = sDataView.Item(iCurrentRow)("定作人").ToString
            clsWORKOBJ.P04_NAME = sDataView.Item(iCurrentRow)("承造人").ToString
            clsWORKOBJ.COMMENCE_DATE = sDataView.Item(iCurrentRow)("開工日期").ToString
            clsWORKOBJ.PRE_COMPLETE_DATE = sDataView.Item(iCurrentRow)("預定竣工日期").ToString
            clsWORKOBJ.COMPLETE_DATE = sDataView.Item(iCurrentRow)("實際竣工日期").ToString
            clsWORKOBJ.VALID_MONTH = sDataView.Item(iCurrentRow)("規定竣工期限").ToString
            clsWORKOBJ.PRICE = CDbl(sDataView.Item(iCurrentRow)("工程完工總價").ToString)
            clsWORKOBJ.USE_INDEX_KEY = ""
            clsWORKOBJ.USE_LICENSE_DESC = sDataView.Item(iCurrentRow)("使用執照中文").ToString
            ' Only the first character of the status text is sent, so the column text must begin
            ' with the code the server reads. An empty cell throws in Substring.
            clsWORKOBJ.FINISHED = sDataView.Item(iCurrentRow)("完工狀態").ToString.Substring(0, 1)
            clsWORKOBJ.SENDED = sDataView.Item(iCurrentRow)("送件狀態").ToString.Substring(0, 1)
            ' The creation date is the client's current date, in the form produced by GetToDate.
            clsWORKOBJ.CR_DATE = GetToDate()
            clsWORKOBJ.UP_DATE = ""
            clsWORKOBJ.OP_USER = sWorkUSERID_Name
            clsWORKOBJ.GUID = sDataView.Item(iCurrentRow)("GUID").ToString
            clsWORKOBJ.DATAID = ""
            clsWORKOBJ.SIGN_DATE = sDataView.Item(iCurrentRow)("簽約日期").ToString
            clsWORKOBJ.DESIGN_NAME = sDataView.Item(iCurrentRow)("設計人").ToString
            clsWORKOBJ.CLSNATURE = sDataView.Item(iCurrentRow)("工程性質").ToString.Substring(0, 1)
            clsWORKOBJ.MON_HIST_ALL = "0"
            clsWORKOBJ.WORKPAGE = sDataView.Item(iCurrentRow)("承攬工程手冊頁數").ToString
            clsWORKOBJ.WORKPAGE1 = sDataView.Item(iCurrentRow)("表之附冊別").ToString
            ' The record is added last, so a failure on any earlier field leaves PointList as it
            ' was.
            PointList.Add(clsWORKOBJ)
            Return RetB
        Catch ex As Exception
            RetB = False
            MessageBox.Show("產生JSON檔案發生: " & ex.Message)
            Return RetB
        End Try
    End Function
    ''' <summary>
    ''' 轉CLSWORKLIST_T Json檔 上傳到  Server
    ''' </summary>
    ''' <param name="sDataView"></param>
    ''' <remarks></remarks>
    Public Sub setCLSWORKLIST_T_JsonAndToZip(ByRef sDataView As DataView, ByVal iCurrentRow As Integer, ByVal sFileName As String, ByVal sWorkUSERID_Name As String)
        ' Same flow as setCLSWORK_T_JsonAndToZip, but for CLSWORKLIST_T records built from every
        ' row of the table.
        Try
            Dim WebServiceAA As New List(Of Object)
            If SetCLSWORKLIST_T_Json_Web(sDataView, WebServiceAA, iCurrentRow, sWorkUSERID_Name) Then

                Dim allJson As String = JsonConvert.SerializeObject(WebServiceAA)
                '產生檔案 實體.json
                '取得系統暫存路徑
                Dim tmpDir As String = SystemPath & "\temp"
                If System.IO.Directory.Exists(tmpDir) = False Then
                    My.Computer.FileSystem.CreateDirectory(tmpDir)
                End If
                Dim sRet As String = ""
                '壓縮透過zip

                '存檔
                Dim FilePath As String = SystemPath & "\temp\" & sFileName
                '存檔到temp中
                sRet = CStr(SaveFileJson(allJson, FilePath))
                If sRet <> "" Then
                    MessageBox.Show("壓縮錯誤: " & sRet)
                    Exit Sub
                End If
                '上傳完 刪除temp中檔案
                Dim DeleFileStr As String = SystemPath & "\temp\" & sFileName & ".txt"
                If System.IO.Directory.Exists(SystemPath & "\temp\") Then
                    If System.IO.File.Exists(DeleFileStr) Then
                        My.Computer.FileSystem.DeleteFile(DeleFileStr)
                    End If
                End If

                Dim DeleFileStr1 As String = SystemPath & "\temp\" & sFileName & ".zip"
                If System.IO.Directory.Exists(SystemPath & "\temp\") Then
                    If System.IO.File.Exists(DeleFileStr1) Then
                        My.Computer.FileSystem.DeleteFile(DeleFileStr1)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("setJsonAndToZip 發生錯誤: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds one CLSWORKLIST_T per row of the view's underlying table, numbering SEQ from 1.
    ''' Records are added one at a time, so an error on a later row leaves the earlier records in
    ''' PointList while the method returns False.
    ''' </summary>
    Public Function SetCLSWORKLIST_T_Json_Web(ByRef sDataView As DataView, ByRef PointList As List(Of Object), ByVal iCurrentRow As Integer, ByVal sWorkUSERID_Name As String) As Boolean
        Dim RetB As Boolean = True
        Try
            Dim iITEM As Integer = 1
            ' The loop walks Table.Rows, not the view, so the view's sort and filter do not apply
            ' and rows are sent in table order. A row marked deleted throws when its fields are
            ' read.
            For Each oRow As DataRow In sDataView.Table.Rows
                Dim clsWORKOBJ As New CLSWORKLIST_T
                ''WEB要放Json的資料
                clsWORKOBJ.CASENO = oRow.Item("案件編號").ToString
                ' Three rows get SEQ 1, 2 and 3, in the order the table holds them.
                clsWORKOBJ.SEQ = iITEM
                clsWORKOBJ.YYYMM = oRow.Item("估驗日期").ToString
                clsWORKOBJ.MONEY = CDbl(oRow.Item("估驗金額").ToString)
                clsWORKOBJ.TICKET = oRow.Item("統一發票號碼").ToString
                ' Only the first character of the status is kept. An empty cell throws and ends
                ' the whole conversion.
                clsWORKOBJ.SENDED = oRow.Item("送件狀態").ToString.Substring(0, 1)
                clsWORKOBJ.CR_DATE = GetToDate()
                clsWORKOBJ.UP_DATE = ""
                clsWORKOBJ.OP_USER = sWorkUSERID_Name
                clsWORKOBJ.DATAID = ""
                clsWORKOBJ.CLSYY = oRow.Item("淨值申報年度").ToString

                PointList.Add(clsWORKOBJ)
                iITEM += 1
            Next
            Return RetB
        Catch ex As Exception
            RetB = False
            MessageBox.Show("產生JSON檔案發生: " & ex.Message)
            Return RetB
        End Try
    End Function
    ''' <summary>
    ''' 轉CLMON_HIS Json檔 上傳到  Server
    ''' </summary>
    ''' <param name="sDataView"></param>
    ''' <remarks></remarks>
    Public Sub setCLSMON_HIST_JsonAndToZip(ByRef sDataView As DataView, ByVal iCurrentRow As Integer, ByVal sFileName As String, ByVal sWorkUSERID_Name As String)
        ' Same flow as setCLSWORK_T_JsonAndToZip, for CLSMON_HIST records built one per table row.
        Try
            Dim WebServiceAA As New List(Of Object)
            If SetCLSMON_HIST_Json_Web(sDataView, WebServiceAA, iCurrentRow, sWorkUSERID_Name) Then

                Dim allJson As String = JsonConvert.SerializeObject(WebServiceAA)

                '產生檔案 實體.json
                '取得系統暫存路徑
                Dim tmpDir As String = SystemPath & "\temp"
                If System.IO.Directory.Exists(tmpDir) = False Then
                    My.Computer.FileSystem.CreateDirectory(tmpDir)
                End If
                Dim sRet As String = ""
                '壓縮透過zip

                '存檔
                Dim FilePath As String = SystemPath & "\temp\" & sFileName
                '存檔到temp中
                sRet = CStr(SaveFileJson(allJson, FilePath))
                If sRet <> "" Then
                    MessageBox.Show("壓縮錯誤: " & sRet)
                    Exit Sub
                End If

                '上傳完 刪除temp中檔案
                Dim DeleFileStr As String = SystemPath & "\temp\" & sFileName & ".txt"
                If System.IO.Directory.Exists(SystemPath & "\temp\") Then
                    If System.IO.File.Exists(DeleFileStr) Then
                        My.Computer.FileSystem.DeleteFile(DeleFileStr)
                    End If
                End If

                Dim DeleFileStr1 As String = SystemPath & "\temp\" & sFileName & ".zip"
                If System.IO.Directory.Exists(SystemPath & "\temp\") Then
                    If System.IO.File.Exists(DeleFileStr1) Then
                        My.Computer.FileSystem.DeleteFile(DeleFileStr1)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("setJsonAndToZip 發生錯誤: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Builds one CLSMON_HIST per table row, with SEQ numbered from 1. It keeps the first character
    ''' of the change type and the change amount as a Double. Errors behave as in
    ''' SetCLSWORKLIST_T_Json_Web.
    ''' </summary>
    Public Function SetCLSMON_HIST_Json_Web(ByRef sDataView As DataView, ByRef PointList As List(Of Object), ByVal iCurrentRow As Integer, ByVal sWorkUSERID_Name As String) As Boolean
        Dim RetB As Boolean = True
        Try
            Dim iITEM As Integer = 1
            For Each oRow As DataRow In sDataView.Table.Rows
                Dim clsWORKOBJ As New CLSMON_HIST
                ''WEB要放Json的資料

                clsWORKOBJ.CASENO = oRow.Item("案件編號").ToString
                clsWORKOBJ.SEQ = iITEM
                ' An empty change type throws in Substring and stops the conversion, with the
                ' earlier rows already added.
                clsWORKOBJ.MONTYPE = oRow.Item("增減情形").ToString.Substring(0, 1)
                clsWORKOBJ.MONEY = CDbl(oRow.Item("增減金額").ToString)
                clsWORKOBJ.CR_DATE = GetToDate()
                clsWORKOBJ.UP_DATE = ""
                clsWORKOBJ.OP_USER = sWorkUSERID_Name
                clsWORKOBJ.DATAID = ""

                PointList.Add(clsWORKOBJ)
                iITEM += 1
            Next
            Return RetB
        Catch ex As Exception
            RetB = False
            MessageBox.Show("產生JSON檔案發生: " & ex.Message)
            Return RetB
        End Try
    End Function
    ''' <summary>
    ''' 轉CLSVALUE_T Json檔 上傳到  Server
    ''' </summary>
    ''' <param name="sDataView"></param>
    ''' <remarks></remarks>
    Public Sub setCLSVALUE_T_JsonAndToZip(ByRef sDataView As DataView, ByVal iCurrentRow As Integer, ByVal sFileName As String)
        ' Same flow as the other uploads, but for CLSVALUE_T records of the checked rows only. No
        ' user name is sent.
        Try
            Dim WebServiceAA As New List(Of Object)
            If SetCLSVALUE_T_Json_Web(sDataView, WebServiceAA, iCurrentRow) Then
                Dim allJson As String = JsonConvert.SerializeObject(WebServiceAA)

                '產生檔案 實體.json
                '取得系統暫存路徑
                Dim tmpDir As String = SystemPath & "\temp"
                If System.IO.Directory.Exists(tmpDir) = False Then
                    My.Computer.FileSystem.CreateDirectory(tmpDir)
                End If
                Dim sRet As String = ""
                '壓縮透過zip

                '存檔
                Dim FilePath As String = SystemPath & "\temp\" & sFileName
                '存檔到temp中
                sRet = CStr(SaveFileJson(allJson, FilePath))
                If sRet <> "" Then
                    MessageBox.Show("壓縮錯誤: " & sRet)
                    Exit Sub
                End If

                '上傳完 刪除temp中檔案
                Dim DeleFileStr As String = SystemPath & "\temp\" & sFileName & ".txt"
                If System.IO.Directory.Exists(SystemPath & "\temp\") Then
                    If System.IO.File.Exists(DeleFileStr) Then
                        My.Computer.FileSystem.DeleteFile(DeleFileStr)
                    End If
                End If

                Dim DeleFileStr1 As String = SystemPath & "\temp\" & sFileName & ".zip"
                If System.IO.Directory.Exists(SystemPath & "\temp\") Then
                    If System.IO.File.Exists(DeleFileStr1) Then
                        My.Computer.FileSystem.DeleteFile(DeleFileStr1)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("setJsonAndToZip 發生錯誤: " & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Adds one CLSVALUE_T per table row whose check column is true; unchecked rows are skipped. An
    ''' all-unchecked table therefore yields an empty list and an upload of an empty JSON array.
    ''' FINISHED here carries the whole status text, unlike the other mappers, which keep only its
    ''' first character.
    ''' </summary>
    Public Function SetCLSVALUE_T_Json_Web(ByRef sDataView As DataView, ByRef PointList As List(Of Object), ByVal iCurrentRow As Integer) As Boolean
        Dim RetB As Boolean = True
        Try
            For Each oRow As DataRow In sDataView.Table.Rows
                '若有勾選
                Dim clsWORKOBJ As New CLSVALUE_T
                ' CBool accepts "True", "False" or numeric text. A DBNull cell gives "" and
                ' throws, so every row needs a value in this column.
                If CBool(oRow.Item("勾選").ToString) Then
                    ''WEB要放Json的資料

                    clsWORKOBJ.CASENO = oRow.Item("案件編號").ToString
                    clsWORKOBJ.SEQNO = oRow.Item("異動次數").ToString
                    clsWORKOBJ.FINISHED = oRow.Item("完工狀態").ToString

                    PointList.Add(clsWORKOBJ)
                End If
            Next
            Return RetB
        Catch ex As Exception
            RetB = False
            MessageBox.Show("產生JSON檔案發生: " & ex.Message)
            Return RetB
        End Try
    End Function

    ''' <summary>
    ''' Asks the server function for the name tied to the given number and returns the first data
    ''' element. An error yields Nothing after a message box, and an empty reply yields "".
    ''' </summary>
    Public Function getCLISNAME(ByVal CLISNO As String)
        Dim sstatus As String = ""
        Dim smsg As String = ""
        Dim sRet = ""
        Try
            '傳送參數到server端呼叫function
            sRet = SetJsonDataParam1Result("getCLISNAMEFIRST", CLISNO, sstatus, smsg)
        Catch ex As Exception

        End Try
        ' The Catch above rarely runs, because SetJsonDataParam1Result handles its own errors.
        ' sRet can therefore be Nothing, a JToken or "".
        Return sRet
    End Function
    ''' <summary>
    ''' Returns the server's answer for the given number, or "N" when the request failed.
    ''' </summary>
    Public Function Check_BLDCODE_UNLOCK(ByVal CLISNO As String)

        Dim sstatus As String = ""
        Dim smsg As String = ""
        Dim sRet = "N"
        Try
            '傳送參數到server端呼叫function
            sRet = If(SetJsonDataParam1Result("Check_BLDCODE_UNLOCK", CLISNO, sstatus, smsg), "N")
        Catch ex As Exception

        End Try
        ' The two-argument If returns "N" only when the call gave Nothing, which happens after an
        ' error. An empty data array gives "", which passes through unchanged, so callers see "N",
        ' "" or the server's value.
        Return sRet
    End Function

    ''' <summary>
    ''' 轉CLSWORKINDEXKEY Json檔 上傳到  Server
    ''' </summary>
    ''' <param name="sDataView"></param>
    ''' <remarks></remarks>
    Public Sub setCLSWORKINDEXKEY_JsonAndToZip(ByRef sDataView As DataView, ByVal iCurrentRow As Integer, ByVal sFileName As String, ByVal sWorkUSERID_Name As String,
                                               ByVal scmbKIND As Integer, ByVal scmbPAS As Integer)
        ' Same flow as setCLSWORK_T_JsonAndToZip, for CLSWORKINDEXKEY records built one per table
        ' row.
        Try
            Dim WebServiceAA As New List(Of Object)
            If SetCLSWORKINDEXKEY_Json_Web(sDataView, WebServiceAA, iCurrentRow, sWorkUSERID_Name, scmbKIND, scmbPAS) Then

                Dim allJson As String = JsonConvert.SerializeObject(WebServiceAA)

                '產生檔案 實體.json
                '取得系統暫存路徑
                Dim tmpDir As String = SystemPath & "\temp"
                If System.IO.Directory.Exists(tmpDir) = False Then
                    My.Computer.FileSystem.CreateDirectory(tmpDir)
                End If
                Dim sRet As String = ""
                '壓縮透過zip

                '存檔
                Dim FilePath As String = SystemPath & "\temp\" & sFileName
                '存檔到temp中
                sRet = CStr(SaveFileJson(allJson, FilePath))
                If sRet <> "" Then
                    MessageBox.Show("壓縮錯誤: " & sRet)
                    Exit Sub
                End If

                '上傳完 刪除temp中檔案
                Dim DeleFileStr As String = SystemPath & "\temp\" & sFileName & ".txt"
                If System.IO.Directory.Exists(SystemPath & "\temp\") Then
                    If System.IO.File.Exists(DeleFileStr) Then
                        My.Computer.FileSystem.DeleteFile(DeleFileStr)
                    End If
                End If

                Dim DeleFileStr1 As String = SystemPath & "\temp\" & sFileName & ".zip"
                If System.IO.Directory.Exists(SystemPath & "\temp\") Then
                    If System.IO.File.Exists(DeleFileStr1) Then
                        My.Computer.FileSystem.DeleteFile(DeleFileStr1)
                    End If
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("setJsonAndToZip 發生錯誤: " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds one CLSWORKINDEXKEY per table row, with SEQ numbered from 1 and the licence fields
    ''' copied as text. Errors behave as in SetCLSWORKLIST_T_Json_Web.
    ''' </summary>
    Public Function SetCLSWORKINDEXKEY_Json_Web(ByRef sDataView As DataView, ByRef PointList As List(Of Object), ByVal iCurrentRow As Integer,
                                                ByVal sWorkUSERID_Name As String, ByVal scmbKIND As Integer, ByVal scmbPAS As Integer) As Boolean
        Dim RetB As Boolean = True
        Try
            Dim iITEM As Integer = 1
            For Each oRow As DataRow In sDataView.Table.Rows
                Dim clsWORKOBJ As New CLSWORKINDEXKEY
                ''WEB要放Json的資料

                clsWORKOBJ.CASENO = oRow.Item("案件編號").ToString
                clsWORKOBJ.SEQ = iITEM
                clsWORKOBJ.YYY = oRow.Item("執照年度").ToString
                clsWORKOBJ.KIND = oRow.Item("執照類別").ToString
                clsWORKOBJ.NO1 = oRow.Item("執照號碼").ToString
                clsWORKOBJ.COMMENCE_DATE = oRow.Item("開工日期").ToString
                clsWORKOBJ.PRE_COMPLETE_DATE = oRow.Item("預定竣工日期").ToString
                clsWORKOBJ.COMPLETE_DATE = oRow.Item("實際竣工日期").ToString
                clsWORKOBJ.INDEX_KEY = oRow.Item("INDEX_KEY").ToString
                clsWORKOBJ.LICENSE_DESC = oRow.Item("執照號碼中文").ToString
                clsWORKOBJ.USE_INDEX_KEY = oRow.Item("使用執照").ToString
                clsWORKOBJ.USE_LICENSE_DESC = oRow.Item("使用執照中文").ToString
                clsWORKOBJ.CR_DATE = GetToDate()
                clsWORKOBJ.UP_DATE = ""
                clsWORKOBJ.OP_USER = sWorkUSERID_Name
                clsWORKOBJ.DATAID = ""
                ' PAS is taken from the row's county and city column as text.
                clsWORKOBJ.PAS = oRow.Item("縣市別").ToString

                PointList.Add(clsWORKOBJ)
                iITEM += 1
            Next
            Return RetB
        Catch ex As Exception
            RetB = False
            MessageBox.Show("產生JSON檔案發生: " & ex.Message)
            Return RetB
        End Try
    End Function

    ''' <summary>
    ''' Sends two positional parameters through Call_WebServiceNoParam3Result123 and returns its
    ''' string result.
    ''' </summary>
    Public Function SetJsonDataParam3Result123(ByVal sFunctionName As String, ByVal param1 As String, ByVal param2 As String, ByRef sstatus As String, ByRef smsg As String)
        '***--交換網傳資料***********************************************8****************************
        Dim DtaList As New List(Of WebServiceFunctionVo)
        Dim WebServiceFunctionVo As New WebServiceFunctionVo
        WebServiceFunctionVo.param = param1
        DtaList.Add(WebServiceFunctionVo)

        Dim WebServiceFunctionVo2 As New WebServiceFunctionVo
        WebServiceFunctionVo2.param = param2
        DtaList.Add(WebServiceFunctionVo2)

        Return Call_WebServiceNoParam3Result123(DtaList, sFunctionName, sstatus, smsg)
    End Function
    ''' <summary>
    ''' Same exchange as Call_WebServiceNoParam3Result, but declared As String, so the first data
    ''' element is converted to String when stored. On any error a message box appears and the
    ''' function returns Nothing.
    ''' </summary>
    Public Function Call_WebServiceNoParam3Result123(ByRef DtaList As List(Of WebServiceFunctionVo), ByVal sFunctionName As String, ByRef sstatus As String, ByRef smsg As String) As String
        Dim Result As String
        Try

            '取得系統Proxy
            CallWebServices_Proxy()

            Dim allJson As String = JsonConvert.SerializeObject(DtaList)

            Dim objService As New CylaZa.LorradorWebService.LorradorWebServiceService()
            objService.Timeout = System.Threading.Timeout.Infinite
            objService.Url = GetRegistryWebServers()

            Dim ustr As String = ""
            ustr = objService.sendJsonStr("NvociWebService", sFunctionName, allJson)

            Dim RetObj As JObject = JsonConvert.DeserializeObject(ustr)
            sstatus = RetObj("status").ToString()
            smsg = RetObj("msg").ToString()

            Dim myData As JToken = RetObj("data")
            Dim d1 As JArray = JsonConvert.DeserializeObject(myData.ToString())

            If d1.Count <> 0 Then
                For i = 0 To d1.Count - 1
                    Result = RetObj("data")(i)
                    Exit For
                Next
            Else
                Result = ""
            End If

            Return Result
        Catch ex As Exception
            MessageBox.Show("Call_WebServiceNoParam3Result123 發生錯誤: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Encodes the text as UTF-8 bytes and then as Base64, so "A" becomes "QQ==". The result is a
    ''' plain encoding that GetBase64String reverses.
    ''' </summary>
    Public Function SetBase64String(ByVal sText As String)
        Return Convert.ToBase64String(Encoding.UTF8.GetBytes(sText))
    End Function
    ''' <summary>
    ''' Reverses SetBase64String. Text that is not valid Base64 throws FormatException.
    ''' </summary>
    Public Function GetBase64String(ByVal sText As String)
        Return Encoding.UTF8.GetString(Convert.FromBase64String(sText))
    End Function

    ''' <summary>
    ''' Packs the certificate details into a single WebServicePKIVo and sends it through
    ''' Call_WebService_PKI to the REST address chosen by param1. The name is Base64-encoded and the
    ''' certificate type label is mapped to a code.
    ''' </summary>
    Public Function SetJsonDataParamResult_PKI(ByVal param1 As String, ByVal ID As String,
                                      ByVal TECTYP As String, ByVal Name As String,
                                      ByVal Birthday As String, ByVal TECCTP As String,
                                      ByVal notBefore As String, ByVal notAfter As String,
                                      ByVal CertSerialNnumber As String, ByVal Email As String,
                                      ByVal GetCardNO As String, ByRef sr0 As String, ByRef sstatus As String, ByRef smsg As String)
        Dim DtaList As New List(Of WebServicePKIVo)
        Dim WebServiceFunctionVo As New WebServicePKIVo
        WebServiceFunctionVo.ID = ID ''統一編號 身分證
        WebServiceFunctionVo.TECTYP = TECTYP ''憑證類別
        WebServiceFunctionVo.Name = SetBase64String(Name) ''統一姓名 加密
        WebServiceFunctionVo.Birthday = Birthday ''出生年月日
        ' The label "自然人憑證" maps to "1" and "工商憑證" to "2". Any other label leaves TECCTP as
        ' WebServicePKIVo initialises it.
        If TECCTP.Equals("自然人憑證") Then
            WebServiceFunctionVo.TECCTP = "1"
        End If
        If TECCTP.Equals("工商憑證") Then
            WebServiceFunctionVo.TECCTP = "2"
        End If
        WebServiceFunctionVo.notBefore = notBefore ''開始時間
        WebServiceFunctionVo.notAfter = notAfter ''到期時間
        WebServiceFunctionVo.CertSerialNnumber = CertSerialNnumber ''序號
        WebServiceFunctionVo.Email = Email ''Email
        WebServiceFunctionVo.GetCardNO = GetCardNO ''使用者帳號
        WebServiceFunctionVo.sr0 = sr0
        DtaList.Add(WebServiceFunctionVo)

        Return Call_WebService_PKI(param1, DtaList, sstatus, smsg)
    End Function
    ''' <summary>
    ''' Serialises the list, Base64-encodes it, URL-encodes that, and appends it directly to the api
    ''' path after param1. It then reads result and message from the JSON reply. Returns "" on
    ''' success. On any error it sets status "N" and the message to the exception text, and the
    ''' function then returns Nothing.
    ''' </summary>
    Public Function Call_WebService_PKI(ByVal param1 As String, ByRef DtaList As List(Of WebServicePKIVo), ByRef sstatus As String, ByRef smsg As String) As String
        Try
            '取得系統Proxy
            CallWebServices_Proxy()

            Dim allJson As String = JsonConvert.SerializeObject(DtaList)

            Dim s1 As String = ""
            Dim wClient As New WebClient

            ' No separator is added between param1 and the encoded data, so param1 must end with
            ' whatever the server expects before the payload. UrlEncode is needed because Base64
            ' uses "+", "/" and "=", which would otherwise change meaning in a URL; "+" becomes
            ' "%2b".
            Dim str_src As String = "http://" & GetRegistryWebServersName() + "/clsvalue/api/" & param1 & "" & HttpUtility.UrlEncode(SetBase64String(allJson))
            Dim byteRecv As Byte() = wClient.DownloadData(str_src)
            ' The response bytes are decoded as UTF-8 before parsing, whatever charset the
            ' response declares.
            Dim RetObj As JObject = JsonConvert.DeserializeObject(System.Text.Encoding.GetEncoding("UTF-8").GetString(byteRecv, 0, byteRecv.Length))

            ' This REST reply uses result and message keys, not the status and msg keys of the
            ' SOAP replies.
            sstatus = RetObj("result").ToString()
            smsg = RetObj("message").ToString()
            Return ""
        Catch ex As Exception
            sstatus = "N"
            smsg = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Three-argument overload of SetJsonDataParam1. The four-argument version calls the SOAP
    ''' service; this one sends a GET to the valid path with param1 appended as is, so param1 must
    ''' already be URL-safe. Errors set status to "N" and the message to the exception text.
    ''' </summary>
    Public Sub SetJsonDataParam1(ByVal param1 As String, ByRef sstatus As String, ByRef smsg As String)
        Try
            '取得系統Proxy
            CallWebServices_Proxy()

            Dim wClient As New WebClient

            Dim str_src As String = "http://" & GetRegistryWebServersName() + "/clsvalue/api/valid/" & param1

            Dim byteRecv As Byte() = wClient.DownloadData(str_src)
            Dim RetObj As JObject = JsonConvert.DeserializeObject(System.Text.Encoding.GetEncoding("UTF-8").GetString(byteRecv, 0, byteRecv.Length))

            sstatus = RetObj("result").ToString()
            smsg = RetObj("message").ToString()
        Catch ex As Exception
            sstatus = "N"
            smsg = ex.Message
        End Try
    End Sub
    ''' <summary>
    ''' Sends a GET to the api path with param1 appended. When result is "Y", it adds one CLS_CLIS
    ''' per element of data to the caller's list, taking ID into CLSUNI and Name into CLSNUM. The
    ''' list is not cleared first, and an error part-way leaves the items already added.
    ''' </summary>
    Public Sub SetJsonDataParam1_data(ByVal param1 As String, ByRef sstatus As String, ByRef smsg As String, ByRef DCLS_CLIS As List(Of CLS_CLIS))
        Try
            '取得系統Proxy
            CallWebServices_Proxy()

            Dim wClient As New WebClient

            Dim str_src As String = "http://" & GetRegistryWebServersName() + "/clsvalue/api/" & param1

            Dim byteRecv As Byte() = wClient.DownloadData(str_src)
            Dim RetObj As JObject = JsonConvert.DeserializeObject(System.Text.Encoding.GetEncoding("UTF-8").GetString(byteRecv, 0, byteRecv.Length))

            sstatus = RetObj("result").ToString()
            smsg = RetObj("message").ToString()
            ' Any other result leaves the list untouched, so an empty list can mean either a
            ' result other than "Y" or a reply with no data.
            If sstatus.Equals("Y") Then
                Dim myData As JToken = RetObj("data").ToString()
                Dim d1 As JArray = JsonConvert.DeserializeObject(myData.ToString())
                If d1.Count <> 0 Then
                    For i = 0 To d1.Count - 1
                        Dim obj As New CLS_CLIS
                        ' Each data element must carry ID and Name. A missing key throws, which
                        ' the Catch turns into status "N" while the earlier items stay in the
                        ' list.
                        obj.CLSUNI = RetObj("data")(i)("ID").ToString
                        obj.CLSNUM = RetObj("data")(i)("Name").ToString
                        DCLS_CLIS.Add(obj)
                    Next
                End If
            End If
        Catch ex As Exception
            sstatus = "N"
            smsg = ex.Message
        End Try
    End Sub

    ''' <summary>
    ''' Zips one file into temp under the given name and posts it as multipart field upfile0 with a
    ''' caseno form value. The zip is deleted whatever happens. Returns "Y" when the server answers
    ''' "success", the server's text otherwise, and Nothing after an error message.
    ''' </summary>
    Public Function setJpgToZip(ByVal sFileName As String, ByVal sFilePath As String, ByVal sZipName As String)
        Dim SFILEPATHs As String = "N"
        Try

            '取得系統Proxy
            CallWebServices_Proxy()

            ' The form object is used only for its UploadFileByHttpWebRequest method.
            Dim objZip As New test_c1.Form1
            Dim tmpDir As String = SystemPath & "\temp"
            If System.IO.Directory.Exists(tmpDir) = False Then
                My.Computer.FileSystem.CreateDirectory(tmpDir)
            End If

            '存檔
            Dim FilePath As String = SystemPath & "\temp\" & sFileName

            Dim zip1 As ZipFile = New Ionic.Zip.ZipFile
            Dim nvm As New System.Collections.Specialized.NameValueCollection
            Dim sPostResult As String
            Try

                zip1.CompressionLevel = Ionic.Zlib.CompressionLevel.BestCompression
                ' sFilePath is the full path of the file to pack, while sFileName only names the
                ' archive in temp.
                zip1.AddFile(sFilePath)

                SFILEPATHs = FilePath & ".zip"
                zip1.Save(SFILEPATHs)

                nvm.Add("caseno", sZipName)

                ' The zip goes to the host's upload.do address with content type application/zip,
                ' and caseno carries sZipName.
                sPostResult = objZip.UploadFileByHttpWebRequest("http://" + GetRegistryWebServersName() + "/NVOCI/upload.do", SFILEPATHs, "upfile0", "application/zip", nvm)

                ' Only the exact reply "success" becomes "Y"; any other reply text is returned as
                ' received.
                If sPostResult.Equals("success") Then sPostResult = "Y"
                Return sPostResult
            Catch ex As Exception
                MessageBox.Show("setJpgToZip 發生錯誤: " & ex.Message)
            Finally
                objZip = Nothing
                zip1 = Nothing
                nvm = Nothing
                '上傳完 刪除temp中檔案
                If System.IO.File.Exists(SFILEPATHs) Then
                    ' This runs in Finally, so the zip is removed after a success, after a failed
                    ' upload, and after an error while saving.
                    My.Computer.FileSystem.DeleteFile(SFILEPATHs)
                End If
            End Try
        Catch ex As Exception
            MessageBox.Show("setJsonAndToZip 發生錯誤: " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Sends a GET to the api for a token and returns its token field, or "" after showing an error
    ''' message.
    ''' </summary>
    Public Function GetToken()
        Dim sToken As String = ""
        Try
            '取得系統Proxy
            CallWebServices_Proxy()

            Dim wClient As New WebClient
            Dim str_src As String = "http://" & GetRegistryWebServersName() + "/api/getToken"
            Dim byteRecv As Byte() = wClient.DownloadData(str_src)
            Dim RetObj As JObject = JsonConvert.DeserializeObject(System.Text.Encoding.GetEncoding("UTF-8").GetString(byteRecv, 0, byteRecv.Length))

            ' A reply without a token field throws here and ends in the message box, leaving the
            ' result "".
            sToken = RetObj("token").ToString()
        Catch ex As Exception
            MessageBox.Show("GetToken 發生錯誤: " & ex.Message)
        End Try
        Return sToken
    End Function
    ''' <summary>
    ''' Uploads the named file as multipart field upfile0, together with a fresh token, the index
    ''' key and the operator. Returns "" when the server answers "success", the server's text
    ''' otherwise, and Nothing after an error message.
    ''' </summary>
    Public Function setUploadFile_nodejs(ByVal sFileName As String, ByVal sindex_key As String, ByVal sOP_USER As String, ByVal sTYPE As String)
        Try

            '取得系統Proxy
            CallWebServices_Proxy()

            Dim objZip As New test_c1.Form1

            Dim nvm As New System.Collections.Specialized.NameValueCollection
            Try
                Dim sPostResult As String = ""
                ' A new token is fetched for each upload. If GetToken fails, the token field is
                ' sent empty and the upload still goes ahead.
                nvm.Add("token", GetToken())
                nvm.Add("index_key", sindex_key)
                nvm.Add("op_user", sOP_USER)
                nvm.Add("file", "1234567890")

                ' The PRINT type goes to UploadAction2 and every other type to UploadAction. The
                ' match is case-sensitive.
                If sTYPE.Equals("PRINT") Then
                    sPostResult = objZip.UploadFileByHttpWebRequest("http://" + GetRegistryWebServersName() + "/publicapi/clsvalue/UploadAction2", sFileName, "upfile0", "application/file", nvm)
                Else
                    sPostResult = objZip.UploadFileByHttpWebRequest("http://" + GetRegistryWebServersName() + "/publicapi/clsvalue/UploadAction", sFileName, "upfile0", "application/file", nvm)
                End If

                If sPostResult.Equals("success") Then
                    Return ""
                Else
                    Return sPostResult
                End If

            Catch ex As Exception
                MessageBox.Show("setUploadFile_nodejs 發生錯誤: " & ex.Message)
            Finally
                objZip = Nothing
                nvm = Nothing
            End Try
        Catch ex As Exception
            MessageBox.Show("setUploadFile_nodejs 發生錯誤: " & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Opens an address or a file in the default browser. Mono's Process.Start on Linux finds xdg-open for an
    ''' address or a document but never runs it (its shell-execute reports failure), so there xdg-open is started
    ''' itself.
    ''' </summary>
    Public Sub CallBrowser(ByVal sPath As String)
        If Environment.OSVersion.Platform = PlatformID.Unix Then
            ' The path is wrapped in quotes so that a path with spaces reaches xdg-open as one
            ' argument, and backslashes become forward slashes. "docs\a b.pdf" is passed as
            ' "docs/a b.pdf" inside quotes.
            System.Diagnostics.Process.Start("xdg-open", """" + sPath.Replace("\", "/") + """")
        Else
            ' On Windows, Process.Start with the path alone opens it with its associated program,
            ' or the default browser for an address.
            System.Diagnostics.Process.Start(sPath)
        End If
    End Sub
End Class
