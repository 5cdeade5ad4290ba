Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports Xunit

''' <summary>
''' The login form (008) as a user runs it: first setup, county list, card login, the first-time
''' agreement, proxy, password change and the browser links, against the stand-in server
''' (http_proxy and NVOCI_PORT from tests/run) and a card the test makes (card.p12 beside the program).
''' </summary>
Public Class LoginTests
    Implements IDisposable
    Private ReadOnly sPort As String = If(Environment.GetEnvironmentVariable("NVOCI_PORT"), "18080")
    ''' <summary>
    ''' Every test that needs a card writes it here with MakeCard before logging in.
    ''' LogIn_Refusals_TellTheUserWhy deletes it to get the card-read failure.
    ''' </summary>
    Private ReadOnly sCard As String = Path.Combine(Application.StartupPath, "card.p12")
    ''' <summary>
    ''' The forms Once has already acted on. Dispose disposes them, and PasswordChange uses
    ''' membership to tell a form it has filled from a new one.
    ''' </summary>
    Private ReadOnly answered As New HashSet(Of Form)

    ' ---- helpers ----

    ''' <summary>Writes card.p12 beside the program: a certificate with this serial, holder and issuer, locked with the PIN.</summary>
    Private Sub MakeCard(sSerial As String, sName As String, sIssuer As String, Optional sPin As String = "1234")
        ' A fixed temp folder whose key and pem files are overwritten on each call; only card.p12
        ' is kept as the result.
        Dim sDir As String = Path.Combine(Path.GetTempPath(), "nvoci-card")
        Directory.CreateDirectory(sDir)
        ' Self-signed issuer certificate whose CN becomes the card's issuer. -utf8 lets the
        ' Chinese names pass into the subject unchanged.
        OpenSsl(sDir, "req -x509 -newkey rsa:2048 -nodes -keyout ca.key -out ca.pem -days 3650 -utf8 -subj ""/C=TW/CN=" & sIssuer & """")
        ' The 0x prefix makes openssl read the serial as hex, so "1001" gives serial 0x1001. The
        ' subject serialNumber is A12345678 plus the serial's first digit. For 3001 that is
        ' A123456783, the ID LogIn_CardWithoutAgreement expects; OU and email also embed the
        ' serial.
        OpenSsl(sDir, "req -x509 -newkey rsa:2048 -nodes -keyout card.key -out card.pem -days 365 -utf8 -set_serial 0x" & sSerial &
                " -CA ca.pem -CAkey ca.key -subj ""/C=TW/CN=" & sName & "/serialNumber=A12345678" & sSerial.Substring(0, 1) &
                "/OU=TP0300000000" & sSerial & "/emailAddress=u" & sSerial & "@example.com""")
        ' Packs certificate and key into the PKCS#12 file, locked with the PIN. The SHA1/3DES
        ' algorithms are named explicitly instead of being left to openssl's defaults.
        OpenSsl(sDir, "pkcs12 -export -in card.pem -inkey card.key -out """ & sCard & """ -passout pass:" & sPin &
                " -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1")
    End Sub

    Private Sub OpenSsl(sDir As String, sArgs As String)
        ' Only stderr is redirected, since it is all the assertion reports.
        Dim psi As New ProcessStartInfo("openssl", sArgs) With {.WorkingDirectory = sDir, .UseShellExecute = False, .RedirectStandardError = True}
        Using p As Process = Process.Start(psi)
            ' Reading stderr to the end before WaitForExit keeps openssl from blocking on a full
            ' pipe. A non-zero exit fails the test with openssl's error text.
            Dim sErr As String = p.StandardError.ReadToEnd()
            p.WaitForExit()
            Assert.True(p.ExitCode = 0, sErr)
        End Using
    End Sub

    ''' <summary>The registry as first setup leaves it (the state of every start after the first).</summary>
    Private Sub Installed()
        ' The second argument False makes the delete quiet when the key is absent. Three values
        ' are then written, so every test starts from the same registry state whatever earlier
        ' tests left.
        Registry.CurrentUser.DeleteSubKeyTree("Software\Nvoci", False)
        Dim cRegistryLib As New CylaZa.RegistryLib
        cRegistryLib.SetRegistry("203.0.113.55")
        cRegistryLib.SetRegistry_WebService("203.0.113.55")
        ' The version is today's date plus ".35", e.g. 20240105.35 (a made-up date, for
        ' illustration).
        cRegistryLib.SetRegistry_Version(Today.ToString("yyyyMMdd") & ".35")
    End Sub

    ''' <summary>Runs a handler of a control the layout hides (the user's click on it).</summary>
    Private Sub Raise(f As Form, sHandler As String, Optional e As EventArgs = Nothing)
        ' The handler is found by name among private instance methods and called with the form as
        ' sender. e is EventArgs.Empty unless given, e.g. the KeyEventArgs for F12.
        f.GetType().GetMethod(sHandler, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {f, If(e, EventArgs.Empty)})
    End Sub

    ''' <summary>For FormAnswer: acts on each modal form once (the timer ticks again inside its nested dialogs).</summary>
    Private Function Once(f As Form, act As Action) As DialogResult
        ' HashSet.Add is False for a form already in the set, so act runs only on the first tick
        ' that sees it. Returning None makes Dialogs leave the form's DialogResult alone.
        If answered.Add(f) Then act()
        Return DialogResult.None
    End Function

    ''' <summary>For FormAnswer: clicks after the answering timer tick returns, so that it answers the dialogs the click opens.</summary>
    Private Sub ClickLater(f As Form, sButton As String)
        ' The button is looked up now, when the delegate is built; only PerformClick is deferred.
        f.BeginInvoke(New MethodInvoker(AddressOf Ctl(Of Button)(f, sButton).PerformClick))
    End Sub

    ''' <summary>
    ''' Show returns at once, so the test keeps running on the same thread and drives the form
    ''' itself. FirstStart uses Application.Run instead, which blocks until the form closes.
    ''' </summary>
    Private Function Open() As NVOCI_Main.frmnvocimain
        Dim f As New NVOCI_Main.frmnvocimain
        f.Show()
        Return f
    End Function

    ''' <summary>
    ''' sCounty defaults to "7", the county LogIn_WithCardAndPin expects in the registry afterwards.
    ''' bAgent picks RadioButton2, whose login the test data expect to show 代辦業者; False picks
    ''' RadioButton1 (營造廠).
    ''' </summary>
    Private Sub LogIn(f As Form, sPin As String, bAgent As Boolean, Optional sCounty As String = "7")
        Ctl(Of ComboBox)(f, "cmbPAS").SelectedValue = sCounty
        Ctl(Of RadioButton)(f, If(bAgent, "RadioButton2", "RadioButton1")).Checked = True
        Ctl(Of TextBox)(f, "EdtPassWord").Text = sPin
        Ctl(Of Button)(f, "Button1").PerformClick()
    End Sub

    ''' <summary>Answers the work screen: keeps the firm it was opened for and the cases it lists, then closes it.</summary>
    Private Function WorkScreen(f As Form, opened As List(Of String)) As DialogResult
        ' Any other form gets None, so Dialogs neither fills nor closes it.
        If f.GetType().Name <> "frmnvociWork" Then Return DialogResult.None
        Return Once(f, Sub()
                           ' Typed as Object so WorkCLSUNI, CLSUNI_NAME and sLonginType are read
                           ' late-bound, which needs Option Strict Off.
                           Dim w As Object = f
                           Dim cases As IEnumerable(Of String) = Ctl(Of DataGridView)(f, "DataGridView1").Rows.Cast(Of DataGridViewRow) _
                               .Select(Function(r) CType(r.DataBoundItem, DataRowView)("案件編號").ToString())
                           ' Recorded as firm, name, login type, then " | " and the sorted case
                           ' numbers joined by commas. This matches the expected text followed by
                           ' StoredCases only when the screen lists exactly the stored cases.
                           opened.Add(w.WorkCLSUNI & " " & w.CLSUNI_NAME & " " & w.sLonginType & " | " & String.Join(",", cases.OrderBy(Function(c) c)))
                           f.Close()
                       End Sub)
    End Function

    ''' <summary>The case numbers the stand-in server holds for the firm.</summary>
    Private Function StoredCases(sCLSUNI As String) As String
        ' Builds the same " | a,b" tail WorkScreen builds, from the rows whose CLSUNI matches,
        ' sorted the same way. With no rows it is " | " alone.
        Return " | " & String.Join(",", StoreRows("CLSWORK_T").Where(Function(r) r("CLSUNI").ToString() = sCLSUNI).Select(Function(r) r("CASENO").ToString()).OrderBy(Function(c) c))
    End Function

    ''' <summary>Closed dialogs stay undisposed; Mono's finalizer cannot dispose a form that had an owner.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Disposing here, after the test, avoids leaving them to the finalizer.
        For Each f As Form In answered
            f.Dispose()
        Next
    End Sub

    ' ---- jobs ----

    <Theory>
    <InlineData(True)>
    <InlineData(False)>
    Public Sub FirstStart_SavesTheProxyIfAnyAndAsksForARestart(bProxy As Boolean)
        ' With the key gone the program starts with no stored setup.
        Registry.CurrentUser.DeleteSubKeyTree("Software\Nvoci", False)
        Using dlg As New Dialogs
            Dim setupShown As Boolean = False
            ' Once acts only on the first modal form. setupShown records whether that form was
            ' frmnvociFirstSetup.
            dlg.FormAnswer = Function(f) Once(f, Sub()
                                                      setupShown = (f.GetType().Name = "frmnvociFirstSetup")
                                                      If bProxy Then
                                                          Ctl(Of CheckBox)(f, "CheckBoxX1").Checked = False
                                                          Ctl(Of TextBox)(f, "edtProxyServer").Text = "127.0.0.1"
                                                          Ctl(Of TextBox)(f, "edtport").Text = sPort
                                                      End If
                                                      ClickLater(f, "Button3")
                                                  End Sub)
            Dim main As New NVOCI_Main.frmnvocimain
            ' Application.Run returns only when main closes. The program is expected to close
            ' itself after the restart message, which IsDisposed then confirms.
            Application.Run(main)
            Assert.True(setupShown)
            Assert.Equal({"是否已設定完成?", "請重新執行營造業承攬工程估驗管理系統!!"}, dlg.Shown)
            Assert.True(main.IsDisposed)
        End Using
        Dim cProxy As New PelraRa.publicLib
        ' Without a proxy the getters return the placeholder texts rather than empty strings.
        Assert.Equal(If(bProxy, "127.0.0.1", "無ProxyIP"), cProxy.GetRegistry_ProxyIP())
        Assert.Equal(If(bProxy, sPort, "無ProxyPort"), cProxy.GetRegistry_ProxyPort())
        Assert.False(New CylaZa.RegistryLib().CheckRegistry_City())
    End Sub

    <Fact>
    Public Sub NextStart_ChecksTheVersionAndListsTheCounties()
        Installed()
        Using dlg As New Dialogs
            Dim main As NVOCI_Main.frmnvocimain = Open()
            ' A normal start shows no message at all.
            Assert.Empty(dlg.Shown)
            Dim cmbPAS As ComboBox = Ctl(Of ComboBox)(main, "cmbPAS")
            ' Names and their order must be exactly these three; SelectedValue is expected to
            ' start at "0".
            Assert.Equal({"臺北市", "高雄市", "臺中市"}, cmbPAS.Items.Cast(Of NVOCI_Main.MailItem).Select(Function(m) m.code_desc))
            Assert.Equal("0", cmbPAS.SelectedValue)
            main.Close()
        End Using
    End Sub

    <Theory>
    <InlineData("1001", False, "A12345 甲營造有限公司 營造廠")>
    <InlineData("2001", True, "A12345 甲營造有限公司 代辦業者")>
    Public Sub LogIn_WithCardAndPin_OpensTheWorkScreenForTheFirm(sSerial As String, bAgent As Boolean, sOpened As String)
        Installed()
        MakeCard(sSerial, "王小明", "內政部憑證管理中心")
        Dim opened As New List(Of String)
        Using dlg As New Dialogs
            ' Each work screen that opens is recorded in opened and closed at once.
            dlg.FormAnswer = Function(f) WorkScreen(f, opened)
            Dim main As NVOCI_Main.frmnvocimain = Open()
            LogIn(main, "1234", bAgent)
            Assert.Empty(dlg.Shown)
            ' Exactly one work screen, for firm A12345, must open with both cards. Only the login
            ' type differs between firm and agent.
            Assert.Equal({sOpened & StoredCases("A12345")}, opened)
            Assert.True(main.IsDisposed)
        End Using
        Dim cRegistryLib As New CylaZa.RegistryLib
        ' The login stores the county from LogIn's default "7", and type "1" for an agent or "0"
        ' for a firm.
        Assert.Equal("7", cRegistryLib.GetRegistry_PAS())
        Assert.Equal(If(bAgent, "1", "0"), cRegistryLib.GetRegistry_type())
    End Sub

    <Fact>
    Public Sub LogIn_Refusals_TellTheUserWhy()
        Installed()
        Using dlg As New Dialogs
            Dim main As NVOCI_Main.frmnvocimain = Open()
            ' Each of the five attempts below must give one message, in the order asserted: no
            ' county, empty PIN, no card file, PIN 0000 against a card locked with 1234, and an
            ' agent login with a card issued by 工商憑證管理中心.
            Ctl(Of ComboBox)(main, "cmbPAS").SelectedIndex = -1
            Ctl(Of Button)(main, "Button1").PerformClick()
            LogIn(main, "", False)
            File.Delete(sCard)
            LogIn(main, "1234", False)
            MakeCard("1001", "王小明", "內政部憑證管理中心")
            LogIn(main, "0000", False)
            MakeCard("2001", "甲營造有限公司", "工商憑證管理中心")
            LogIn(main, "1234", True)
            Assert.Equal({"請選擇申報縣市別!!", "請輸入PIN密碼!!", "讀卡機/卡片讀取失敗", "密碼輸入錯誤 ",
                          "工商憑證 不可以進行代辦業務，請重新使用 自然人憑證 進行登入"}, dlg.Shown)
            ' After every refusal the login form is still open.
            Assert.True(main.Visible)
            main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub LogIn_CardWithoutAgreement_MakesTheAgreementFirst()
        Installed()
        MakeCard("3001", "陳大文", "內政部憑證管理中心")
        ' Object, so sID, sTECCTP and sBirthday can be read late-bound after the form closes.
        Dim promise As Object = Nothing
        Dim opened As New List(Of String)
        Using dlg As New Dialogs
            dlg.FormAnswer = Function(f)
                                 ' Forms other than the agreement go to WorkScreen, so the second
                                 ' login's work screen is recorded too.
                                 If f.GetType().Name <> "frmFistPromise" Then Return WorkScreen(f, opened)
                                 Return Once(f, Sub()
                                                    promise = f
                                                    Ctl(Of TextBox)(f, "EdtBirthday").Text = "0650312"
                                                    Ctl(Of CheckBox)(f, "CheckBox1").Checked = True
                                                    ClickLater(f, "Button1")
                                                End Sub)
                             End Function
            Dim main As NVOCI_Main.frmnvocimain = Open()
            LogIn(main, "1234", False)
            Assert.NotNull(promise)
            ' sID is A12345678 plus "3", the first digit of serial 3001, as MakeCard puts it in
            ' the subject.
            Assert.Equal({"A123456783", "自然人憑證", "0650312"}, New String() {promise.sID, promise.sTECCTP, promise.sBirthday})
            ' The first login only makes the agreement and opens no work screen. The second login
            ' with the same card reaches firm C34567.
            Assert.Empty(opened)
            Assert.Empty(dlg.Shown)
            LogIn(main, "1234", False)
            Assert.Equal({"C34567 丙營造有限公司 營造廠" & StoredCases("C34567")}, opened)
        End Using
    End Sub

    <Fact>
    Public Sub FirstAgreementAlone_IsMadeOnceForACard()
        Installed()
        MakeCard("4001", "林小華", "內政部憑證管理中心")
        Using dlg As New Dialogs
            dlg.FormAnswer = Function(f) Once(f, Sub()
                                                     Ctl(Of CheckBox)(f, "CheckBox1").Checked = True
                                                     ClickLater(f, "Button1")
                                                 End Sub)
            Dim main As NVOCI_Main.frmnvocimain = Open()
            Ctl(Of TextBox)(main, "EdtPassWord").Text = "1234"
            ' The PIN is typed first because the handler reads it. FormAnswer accepts the
            ' agreement once, so exactly one modal form is answered.
            Raise(main, "Label6_Click")
            Assert.Empty(dlg.Shown)
            Assert.Equal(1, answered.Count)
            Raise(main, "Label6_Click")
            ' For a card that already has an agreement, the second click is expected to give this
            ' message with nothing after the colon.
            Assert.Equal({"檢查此卡片是否已做過首次約定錯誤訊息 : "}, dlg.Shown)
            main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub ProxyChange_IsSavedToTheRegistryAndReadBack()
        Installed()
        Using dlg As New Dialogs
            dlg.FormAnswer = Function(f) Once(f, Sub()
                                                     Ctl(Of TextBox)(f, "edtProxyServer").Text = "127.0.0.1"
                                                     Ctl(Of TextBox)(f, "edtport").Text = sPort
                                                     ClickLater(f, "Button3")
                                                 End Sub)
            Dim main As NVOCI_Main.frmnvocimain = Open()
            ' After the proxy is saved the program is expected to ask for a restart and dispose
            ' main.
            Ctl(Of Button)(main, "Button4").PerformClick()
            Assert.Equal({"Proxy設定完成,請重新啟動系統。"}, dlg.Shown)
            Assert.True(main.IsDisposed)
        End Using
        ' A fresh frmProxy reads the saved host and port back into its boxes.
        Using frm As New NVOCI_Main.frmProxy
            frm.Show()
            Assert.Equal({"127.0.0.1", sPort}, {Ctl(Of TextBox)(frm, "edtProxyServer").Text, Ctl(Of TextBox)(frm, "edtport").Text})
        End Using
        ' the next start goes through the saved proxy
        Using dlg As New Dialogs
            Dim main As NVOCI_Main.frmnvocimain = Open()
            Assert.Empty(dlg.Shown)
            ' Three counties still load on the next start, so the saved proxy does reach the
            ' server.
            Assert.Equal(3, Ctl(Of ComboBox)(main, "cmbPAS").Items.Count)
            main.Close()
        End Using
    End Sub

    <Fact>
    Public Sub PasswordChange_ChecksTheOldPasswordThenSavesTheNewOne()
        Installed()
        Dim sOld As String = "1234"
        Using dlg As New Dialogs
            ' fills the form and saves; closes it when it stays open after the message
            dlg.FormAnswer = Function(f)
                                 ' On later ticks the form is left alone while a message box is
                                 ' open. Once none is, Cancel closes it if it stayed open after
                                 ' the save.
                                 If answered.Contains(f) Then
                                     If Application.OpenForms.Cast(Of Form).Any(Function(x) x.GetType().Name = "MessageBoxForm") Then Return DialogResult.None
                                     Return DialogResult.Cancel
                                 End If
                                 Return Once(f, Sub()
                                                    Ctl(Of TextBox)(f, "EdtOldPassWord").Text = sOld
                                                    Ctl(Of TextBox)(f, "EdtPassWord").Text = "5678"
                                                    Ctl(Of TextBox)(f, "EdtPassWord1").Text = "5678"
                                                    ClickLater(f, "Button1")
                                                End Sub)
                             End Function
            ' Wrong old password 9999 first, then 1234. Each round opens a new main form for user
            ' 1001 and firm C34567.
            For Each sTry As String In {"9999", "1234"}
                sOld = sTry
                Dim main As NVOCI_Main.frmnvocimain = Open()
                Ctl(Of TextBox)(main, "EdtWorkUSERID").Text = "1001"
                Ctl(Of TextBox)(main, "EdtWorkCLSUNI").Text = "C34567"
                Raise(main, "Label4_Click")
            Next
            Assert.Equal({"儲存時發生問題: 舊密碼輸入錯誤,請重新輸入!!", "密碼已更新成功,請重新啟動程式!!"}, dlg.Shown)
        End Using
        Dim sstatus As String = "", smsg As String = ""
        ' Calling with the new password 5678 must return the firm name, which shows the change
        ' reached the server.
        Assert.Equal("丙營造有限公司", New CylaZa.FirstSetup_Lib().SetJsonDataParam3("getCheckCLSMP", "1001", "5678", "C34567", sstatus, smsg))
    End Sub

    <Fact>
    Public Sub Links_OpenTheAuthorisationAndHidformAddresses()
        Installed()
        MakeCard("1001", "王小明", "內政部憑證管理中心")
        Dim cRegistryLib As New CylaZa.RegistryLib
        cRegistryLib.SetRegistry_WebService(Host)
        Dim sHost As String = "http://" & Host
        Dim browser As New Browser
        Using dlg As New Dialogs
            Dim main As NVOCI_Main.frmnvocimain = Open()
            Ctl(Of TextBox)(main, "EdtPassWord").Text = "1234"
            Ctl(Of Button)(main, "Button5").PerformClick()
            Ctl(Of Button)(main, "Button6").PerformClick()
            Assert.Empty(dlg.Shown)
            main.Close()
        End Using
        ' Opened(2) waits up to 5 s for both links. Its result is sorted to match the expected
        ' pair, which is already in order. setright carries id 1001, the card serial, and type 0.
        Assert.Equal({sHost & "/clsvalue/hidform", sHost & "/login/setright?id=1001&type=0"}, browser.Opened(2).OrderBy(Function(s) s))
    End Sub

    <Fact>
    Public Sub F12_TestModeLogsInThroughTheCentralServer()
        Installed()
        MakeCard("1001", "王小明", "內政部憑證管理中心")
        Dim opened As New List(Of String)
        Using dlg As New Dialogs
            dlg.FormAnswer = Function(f) WorkScreen(f, opened)
            Dim main As NVOCI_Main.frmnvocimain = Open()
            ' F12 is expected to show CheckBox1 and check it.
            Raise(main, "frmnvocimain_KeyDown", New KeyEventArgs(Keys.F12))
            Assert.True(Ctl(Of CheckBox)(main, "CheckBox1").Visible And Ctl(Of CheckBox)(main, "CheckBox1").Checked)
            LogIn(main, "1234", False)
            Assert.Empty(dlg.Shown)
            Assert.Single(opened)
        End Using
        ' Installed's address must be unchanged after a test-mode login.
        Assert.Equal("203.0.113.55", New PelraRa.publicLib().GetRegistryWebServersName())
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheProgram()
        Installed()
        Using dlg As New Dialogs
            Dim main As NVOCI_Main.frmnvocimain = Open()
            ' Button2 must dispose main without showing any message.
            Ctl(Of Button)(main, "Button2").PerformClick()
            Assert.True(main.IsDisposed)
        End Using
    End Sub
End Class
