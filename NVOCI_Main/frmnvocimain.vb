' Runs the start-up and login screen: it signs a user in with a card certificate, registers a
' first-time card, opens the browser for permission setup, and hands a checked session to the work
' form. On load it may run first-time setup, compares the local version with the server's and may
' start the updater, then downloads the county list that fills cmbPAS and purlList. Each login
' path reads the card through GetCardInfo into a frmFistPromise, then asks the server a chain of
' questions through cWorkLib. Each question leaves its answer in the shared sstatus and smsg
' fields, which are read right after the call. Registry values written here (county, server, type,
' version) are read back on the next start.
Imports PelraRa
Imports CylaZa
Imports System.Security.Cryptography
Imports System.IO
Imports System.Text
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System.Web

''' <summary>
''' The hide/show/close handling around child dialogs relies on pCloseMode, which the Closing
''' handler sets, so a form that has started closing is not shown again.
''' </summary>
Public Class frmnvocimain
    Dim APP_NAME As String = "營造業承攬工程申報系統"
    Dim cWorkLib As New PelraRa.publicLib
    Dim cRegistryLib As New CylaZa.RegistryLib
    Dim cFirstSetup_Lib As New CylaZa.FirstSetup_Lib
    Dim cFirstSetup As New CylaZa.FirstSetup_Lib
    ''' <summary>
    ''' sstatus and smsg are shared by every server call in the form; each call overwrites them, so
    ''' they only describe the most recent request.
    ''' </summary>
    Dim sstatus As String
    Dim smsg As String
    ''' <summary>
    ''' Set only by CallFirstSetup after a successful first setup; Load then closes the form and
    ''' asks for a restart instead of continuing.
    ''' </summary>
    Dim FirstRegistry As Boolean = False
    Dim FCheckZipOK As Boolean = False
    ''' <summary>
    ''' Set to 2 before the form closes from the cancel, restart, update and registration-failure
    ''' paths.
    ''' </summary>
    Dim Flogin_Msg As Integer = 0

    ''' <summary>
    ''' One certificate checker is kept for the life of the form; GetCardInfo and the login handlers
    ''' go through it.
    ''' </summary>
    Dim sCertificateCheck As New CertificateCheck.frmCertificateCheck '讀卡機檢查
    Dim ss1 As New CertificateCheck.t_AxSCTK1

    ''' <summary>
    ''' Checks the PIN against the card, copies the certificate fields into the promise form, and
    ''' returns True only when the checker reports its exact success text. sr0 is copied through
    ''' unchanged so later steps know the login type.
    ''' </summary>
    Public Function GetCardInfo(sPWD As String, ffrmFistPromise As frmFistPromise, sr0 As String) As Boolean
        Dim sresult As String
        ' The checker returns a text result instead of throwing: the exact success text, or a
        ' message holding an error code.
        sresult = sCertificateCheck.CheckCardNO(sPWD)
        If sresult.Equals("驗證通過") = True Then
            ss1 = sCertificateCheck.GetCardinfo()
            ffrmFistPromise.sIdno = ss1.Idno
            ffrmFistPromise.sName = ss1.Name
            ffrmFistPromise.sIssuerName = ss1.IssuerName
            ' Only the first eight characters of each validity value are kept; the login handlers
            ' later split them into a four-character year and a four-character remainder.
            ffrmFistPromise.snotAfter = ss1.notAfter.Substring(0, 8)
            ffrmFistPromise.snotBefore = ss1.notBefore.Substring(0, 8)
            ffrmFistPromise.sEmail = ss1.Email
            ffrmFistPromise.sCertSerialNnumber = ss1.CertSerialNnumber
            ffrmFistPromise.sGetCardNO = sCertificateCheck.GetCardNO()
            ffrmFistPromise.sr0 = sr0
            Return True
        Else
            ' IndexOf > 0 matches the code only after the first character, so a message that
            ' starts with the code falls through to the generic branch and is shown as is.
            If sresult.IndexOf("12002") > 0 Then
                MessageBox.Show("讀卡機/卡片讀取失敗")
            ElseIf sresult.IndexOf("12003") > 0 Then
                MessageBox.Show("密碼輸入錯誤 ")
            Else
                MessageBox.Show(sresult)
            End If
            Return False
        End If
    End Function



    ''' <summary>
    ''' Main login. It checks the county and PIN, reads the card, and checks the validity date and
    ''' first-time status. A card already registered must then pass the right, whitelist and locking
    ''' checks before the work form opens; an unregistered card is sent through the first-time
    ''' promise form.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        Dim sVal_Pas_Url As String
        Try
            ' The Try also covers a combo box in a state where reading Text throws, and gives the
            ' same prompt as an empty selection.
            If cmbPAS.Text.Equals("") Then
                MessageBox.Show("請選擇申報縣市別!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                cmbPAS.Focus()
                Exit Sub
            End If
        Catch ex As Exception
            MessageBox.Show("請選擇申報縣市別!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            cmbPAS.Focus()
            Exit Sub
        End Try

        ' SelectedValue is the county code (ValueMember is code_seq), the same key DownloadPAS
        ' used to fill purlList, so the lookup finds that county's server.
        sVal_Pas_Url = purlList.Item(cmbPAS.SelectedValue).url
        ' CheckBox1 can only be revealed and ticked with F12 (see the KeyDown handler); when
        ' ticked it replaces the county's server with a fixed one.
        If CheckBox1.Checked = True Then
            sVal_Pas_Url = "203.0.113.55"
        End If

        ' The county code, name and server are saved before the PIN is checked, so they persist
        ' even if login fails.
        cRegistryLib.SetRegistry_PAS(cmbPAS.SelectedValue)
        cRegistryLib.SetRegistry_PASName(cmbPAS.Text)
        cRegistryLib.SetRegistry_WebService(sVal_Pas_Url)
        If EdtPassWord.Text.Equals("") = False Then
            Dim ffrmFistPromise As New frmFistPromise
            Try
                ' The form stays hidden while dialogs run; the Finally block below shows it again
                ' unless the form is closing.
                Me.Hide()
                Dim sr0 As String = "0"
                ' sr0 is "0" for RadioButton1 and "1" for RadioButton2. It is sent as the type
                ' parameter on every server call and decides the login type text given to the work
                ' form.
                If RadioButton1.Checked = True Then
                    sr0 = "0"
                ElseIf RadioButton2.Checked = True Then
                    sr0 = "1"
                End If
                ' A failed card read has already shown its message inside GetCardInfo, so nothing
                ' further happens here.
                If GetCardInfo(EdtPassWord.Text, ffrmFistPromise, sr0) = True Then


                    ' A certificate whose issuer name contains the given text is refused for the
                    ' "1" login type; the user must log in again with the other kind of
                    ' certificate.
                    If ffrmFistPromise.sIssuerName.Contains("工商") = True And sr0.Equals("1") = True Then
                        EdtPassWord.Focus()
                        MessageBox.Show("工商憑證 不可以進行代辦業務，請重新使用 自然人憑證 進行登入", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If


                    Dim IsFirst As String = "N"
                    Dim sres As String = ""
                    ffrmFistPromise.sPWD = EdtPassWord.Text

                    Dim snoTafter As String
                    ' The year is shifted down by 1911 and the remaining four characters are
                    ' appended. For example, a value starting with "2030" gives 119, and the
                    ' result is "119" followed by characters 4 to 7 of the value.
                    Dim snoTafterY As String = CInt(ffrmFistPromise.snotAfter.Substring(0, 4)) - 1911
                    Dim snoTafterD As String = ffrmFistPromise.snotAfter.Substring(4, 4)
                    snoTafter = snoTafterY & snoTafterD

                    Dim snoTbefore As String
                    Dim snoTbeforeY As String = CInt(ffrmFistPromise.snotBefore.Substring(0, 4)) - 1911
                    Dim snoTbeforeD As String = ffrmFistPromise.snotBefore.Substring(4, 4)
                    snoTbefore = snoTbeforeY & snoTbeforeD

                    ' A status of "N" stops the login. Any other status, including an empty one,
                    ' goes on to the first-time check.
                    cWorkLib.SetJsonDataParam1("isValidDate/" & snoTafter, sstatus, smsg)
                    If sstatus.Equals("N") Then
                        MessageBox.Show("憑證有效日期檢查錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        EdtPassWord.Focus()
                        Exit Sub
                    Else
                        Dim pIsFirst As String
                        ' The query joins the certificate serial and the Base64 form of the holder
                        ' name with "_". It is URL-encoded because Base64 can hold "+", "/" and
                        ' "=".
                        pIsFirst = "isFirst/CLS?data=" & ffrmFistPromise.sCertSerialNnumber & "_" & HttpUtility.UrlEncode(cWorkLib.SetBase64String(ffrmFistPromise.sName)) & "&type=" & sr0
                        cWorkLib.SetJsonDataParam1(pIsFirst, sstatus, smsg)
                        ' "Y" here means the card has already completed first-time registration.
                        ' Any other answer takes the Else branch, which offers the promise form
                        ' instead of logging in.
                        If sstatus.Equals("Y") Then
                            cWorkLib.SetJsonDataParam1("hasRight/" & ffrmFistPromise.sCertSerialNnumber & "?type=" & sr0, sstatus, smsg)
                            If sstatus.Equals("Y") Then

                                ' The right and whitelist checks must both return "Y", in that
                                ' order, before the whitelist data is fetched. Each failure shows
                                ' smsg and returns focus to the PIN box.
                                cWorkLib.SetJsonDataParam1("isWhitlist/CLS/" & ffrmFistPromise.sCertSerialNnumber & "?type=" & sr0, sstatus, smsg)
                                If sstatus.Equals("Y") Then

                                    Dim listdata As New List(Of CLS_CLIS)
                                    Dim sCLSUNI As String = ""
                                    Dim sCLSNUM As String = ""
                                    ' This call fills listdata. Only the first entry is used for
                                    ' the company fields, and they stay empty if the list is
                                    ' empty.
                                    cWorkLib.SetJsonDataParam1_data("list/Whitelist/CLS/" & ffrmFistPromise.sCertSerialNnumber & "?type=" & sr0, sstatus, smsg, listdata)
                                    If sstatus.Equals("Y") Then

                                        If listdata.Count >= 1 Then
                                            sCLSUNI = listdata.Item(0).CLSUNI
                                            sCLSNUM = listdata.Item(0).CLSNUM
                                        End If
                                        ' The locking step's result comes from its return value,
                                        ' not from sstatus. Only "Y" lets the work form open.
                                        sres = cFirstSetup_Lib.SetJsonDataParam2("SetCLSCHECK_LOCKING_I", ffrmFistPromise.sCertSerialNnumber, sCLSUNI, sstatus, smsg)


                                        If sres.Equals("Y") Then
                                            Try
                                                ' If saving the login type fails, a message is shown
                                                ' but the login still goes on.
                                                cRegistryLib.SetRegistry_type(sr0)
                                            Catch ex As Exception
                                                MessageBox.Show(ex.Message)
                                            End Try

                                            ' The work form receives the certificate serial as
                                            ' user id, the holder name, the first whitelist
                                            ' entry's fields, the county and the full whitelist.
                                            ' It is shown modally, and this form closes when it
                                            ' returns.
                                            Dim ffrmnvociWork As New frmnvociwork.frmnvociWork
                                            Try
                                                Me.Hide()

                                                ffrmnvociWork.WorkUSERID = ffrmFistPromise.sCertSerialNnumber '憑證序號
                                                ffrmnvociWork.WorkUSERID_Name = ffrmFistPromise.sName '憑證名稱

                                                ffrmnvociWork.WorkCLSUNI = sCLSUNI
                                                ffrmnvociWork.PAS_NAME = cmbPAS.Text
                                                ffrmnvociWork.sPAS = cRegistryLib.GetRegistry_PAS()
                                                ffrmnvociWork.CLSUNI_NAME = sCLSNUM
                                                ' A server reply of exactly "N" gives AUTHORITY "0";
                                                ' any other reply gives "1".
                                                Dim VAL_START_CLSDAT As String = getSTART_CLSDAT()
                                                If VAL_START_CLSDAT.Equals("N") = True Then
                                                    ffrmnvociWork.AUTHORITY = "0"

                                                Else
                                                    ffrmnvociWork.AUTHORITY = "1"
                                                End If
                                                If sr0.Equals("0") = True Then
                                                    ffrmnvociWork.sLonginType = "營造廠"
                                                Else
                                                    ffrmnvociWork.sLonginType = "代辦業者"
                                                End If
                                                ffrmnvociWork.cd_CLS_CLIS = listdata
                                                ffrmnvociWork.sVer = cRegistryLib.GetRegistry_Version
                                                ffrmnvociWork.ShowDialog()
                                            Catch ex As Exception
                                                MessageBox.Show(ex.Message)
                                            Finally
                                                ' Closing here sets pCloseMode through the Closing
                                                ' handler, so the outer Finally does not show the
                                                ' form again.
                                                ffrmnvociWork.Close()
                                                ffrmnvociWork = Nothing
                                                listdata = Nothing
                                                Me.Close()
                                            End Try
                                        Else
                                            MessageBox.Show("寫入登錄檔錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        End If
                                    Else
                                        MessageBox.Show("授權錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                        EdtPassWord.Focus()
                                        Exit Sub
                                    End If

                                Else
                                    MessageBox.Show("白名單錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    EdtPassWord.Focus()
                                    Exit Sub
                                End If
                            Else
                                MessageBox.Show("此自然人憑證未授權辦理營造業淨值申報系統!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                EdtPassWord.Focus()
                                Exit Sub
                            End If
                        Else
                            ' An unregistered card sees the promise form. Only OK sends the
                            ' registration; the user must then log in again to reach the work
                            ' form.
                            If ffrmFistPromise.ShowDialog = DialogResult.OK Then
                                ' The registration sends the promise form's entries together with
                                ' both converted validity values, the certificate serial, email,
                                ' card number and login type.
                                cWorkLib.SetJsonDataParamResult_PKI("data/add/CLS?data=", ffrmFistPromise.sID, ffrmFistPromise.sTECTYP, ffrmFistPromise.sName, ffrmFistPromise.sBirthday, ffrmFistPromise.sTECCTP, snoTbefore, snoTafter, ffrmFistPromise.sCertSerialNnumber, ffrmFistPromise.sEmail, ffrmFistPromise.sGetCardNO, sr0, sstatus, smsg)
                                If sstatus.Equals("N") Then
                                    MessageBox.Show("首次約定錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    EdtPassWord.Focus()
                                    Exit Sub
                                Else
                                End If
                            Else
                            End If
                        End If
                    End If
                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                ffrmFistPromise = Nothing
                ' Without this check the form would be shown again after the work form path had
                ' already closed it.
                If pCloseMode = False Then
                    Me.Show()
                End If
            End Try
        Else
            EdtPassWord.Focus()
            MessageBox.Show("請輸入PIN密碼!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Cancels the login and closes the form.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Flogin_Msg = 2
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs first-time setup when the registry check asks for it. On OK it saves the fixed server
    ''' value and a new version string. On cancel it reports the failure and closes.
    ''' </summary>
    Private Sub CallFirstSetup()
        Dim ffrmnvociFirstSetup As New NVOCI_FirstSetup.frmnvociFirstSetup

        ' When CheckRegistry_City returns False, nothing happens here and Load goes on to the
        ' version check.
        If cRegistryLib.CheckRegistry_City() Then
            Me.Hide()
            If ffrmnvociFirstSetup.ShowDialog() = DialogResult.OK Then
                Try

                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    Me.Show()
                End Try
                ' The fixed server is written both as the main registry server and as the web
                ' service value.
                cRegistryLib.SetRegistry("203.0.113.55")
                cRegistryLib.SetRegistry_WebService("203.0.113.55")
                Dim sversion As String = ""
                ' The version is the current date as yyyyMMdd plus ".35". SetunZipProgramUpdata
                ' compares only the part after the dot, so the new install counts as revision 35.
                sversion = Today.Year.ToString & Today.Month.ToString.PadLeft(2, "0") & Today.Day.ToString.PadLeft(2, "0") & ".35"
                cRegistryLib.SetRegistry_Version(sversion)
                FirstRegistry = True
            Else
                Flogin_Msg = 2
                MessageBox.Show("帳號註冊失敗,請重新啟動系統。")
                Me.Close()
            End If
        End If
    End Sub


    ''' <summary>
    ''' Start-up order: first-time setup, then either the restart prompt or the version check, then
    ''' the county list download, then restoring the saved county and login type. The list must be
    ''' loaded before SelectedValue is set, or the saved county cannot be found.
    ''' </summary>
    Private Sub frmnvocimain_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Label8.Text = ""
        CallFirstSetup()
        ' A fresh first setup ends the session here, so the new registry values are read on the
        ' next start.
        If FirstRegistry = True Then
            Flogin_Msg = 2
            MessageBox.Show("請重新執行營造業承攬工程估驗管理系統!!")
            Me.Close()
        Else
            ' A False result means the version check failed or threw, and the form closes.
            FCheckZipOK = SetunZipProgramUpdata()

            If FCheckZipOK = False Then
                Flogin_Msg = 2
                Me.Close()

            End If
        End If
        DownloadPAS()
        Dim sPas As String = cRegistryLib.GetRegistry_PAS

        ' The registry library returns this text when no county is stored. It is replaced with 0,
        ' so the combo box gets "0" as its value.
        If sPas.Equals("無PASVALUE") Then
            sPas = 0
        End If
        cmbPAS.SelectedValue = sPas

        ' Any stored type other than "0" or "1", including no value, selects RadioButton1.
        Dim stype As String = cRegistryLib.GetRegistry_type
        If stype.Equals("0") = True Then
            RadioButton1.Checked = True
        ElseIf stype.Equals("1") = True Then
            RadioButton2.Checked = True
        Else
            RadioButton1.Checked = True
        End If

        Label8.Text = "目前申報縣市 : " + cRegistryLib.GetRegistry_PASName()
        '-------------------------
        EdtWorkCLSUNI.Focus()
    End Sub

    ''' <summary>
    ''' Opens the password change form with the id and company fields, then closes this form when it
    ''' returns.
    ''' </summary>
    Private Sub Label4_Click(sender As Object, e As EventArgs) Handles Label4.Click
        Dim ffrmPasswordchange As New frmPasswordchange
        Try

            Me.Hide()
            ffrmPasswordchange.WorkUSERID = EdtWorkUSERID.Text
            ffrmPasswordchange.WorkCLSUNI = EdtWorkCLSUNI.Text
            ffrmPasswordchange.FirstSetup = "N"
            ffrmPasswordchange.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ffrmPasswordchange.Close()
            ffrmPasswordchange = Nothing
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Compares the local and server revision numbers. If the server's is higher, it starts the
    ''' updater with the server version and closes the form. It returns False only when the server
    ''' call fails or something throws, and a missing server version counts as success.
    ''' </summary>
    Private Function SetunZipProgramUpdata() As Boolean
        Try
            Dim val_version As String = cRegistryLib.GetRegistry_Version()
            ' Only the part after the first dot is compared. A value with no dot counts as
            ' revision 0, so for example "X.35" gives 35, and a server "Y.36" gives 36 and starts
            ' the update.
            Dim arr_Val_version() As String = val_version.Split(".")
            If arr_Val_version.Length > 1 Then
                val_version = arr_Val_version.GetValue(1)
            Else
                val_version = "0"
            End If
            ' The second argument "1" is passed unchanged to the version request; the status comes
            ' back in sstatus.
            Dim sver As String = cWorkLib.SetJsonDataParam1Result("getNOVCIVersion", "1", sstatus, smsg)
            If sstatus.Equals("Y") = True Then
                If sver <> "" Then
                    Dim arr_sver() As String = sver.Split(".")
                    Dim val_sver As String
                    If arr_sver.Length > 1 Then
                        val_sver = arr_sver.GetValue(1)
                    Else
                        val_sver = "0"
                    End If
                    ' CInt throws on a part that is not numeric; the Catch below turns that into a
                    ' False result with a message.
                    If CInt(val_sver) > CInt(val_version) Then
                        ' The executable path is quoted because the startup folder may contain
                        ' spaces. The version is cleaned first so it is passed as one argument.
                        Shell("""" & Path.Combine(SystemPath, "NVOCIProgramUpdate.exe") & """ VER=" & GetVersionArgument(sver), AppWinStyle.NormalFocus)
                        Flogin_Msg = 2
                        Me.Close()
                    End If
                    SetunZipProgramUpdata = True
                Else
                    SetunZipProgramUpdata = True
                End If
            Else
                MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                SetunZipProgramUpdata = False
                Return SetunZipProgramUpdata
            End If
        Catch ex As Exception
            SetunZipProgramUpdata = False
            MessageBox.Show("錯誤訊息 : " & ex.Message, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try
    End Function

    ''' <summary>
    ''' Returns the value with every quote, whitespace and control character removed. For example,
    ''' "1.2 3" becomes "1.23".
    ''' </summary>
    Private Function GetVersionArgument(sValue As String) As String
        Dim sb As New StringBuilder()
        For Each c As Char In sValue
            If c <> ControlChars.Quote AndAlso Not Char.IsWhiteSpace(c) AndAlso Not Char.IsControl(c) Then
                sb.Append(c)
            End If
        Next
        Return sb.ToString()
    End Function

    ''' <summary>
    ''' Runs the first-time setup form again on request and shows this form once the dialog returns
    ''' with OK.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Dim ffrmnvociFirstSetup As New NVOCI_FirstSetup.frmnvociFirstSetup
        Me.Hide()
        If ffrmnvociFirstSetup.ShowDialog() = DialogResult.OK Then
            Try

            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                Me.Show()
            End Try
        Else
        End If
    End Sub

    ''' <summary>
    ''' Registers a card for the first time without logging in. It reads the card, checks the
    ''' validity date, and opens the promise form only when the server says the card is not
    ''' registered yet.
    ''' </summary>
    Private Sub Label6_Click(sender As Object, e As EventArgs) Handles Label6.Click
        If EdtPassWord.Text.Equals("") = False Then
            Dim ffrmFistPromise As New frmFistPromise
            Try
                Me.Hide()
                Dim sr0 As String = "0"
                If RadioButton1.Checked = True Then
                    sr0 = "0"
                ElseIf RadioButton2.Checked = True Then
                    sr0 = "1"
                End If
                If GetCardInfo(EdtPassWord.Text, ffrmFistPromise, sr0) = True Then
                    Dim IsFirst As String = "N"
                    Dim sres As String = ""
                    ffrmFistPromise.sPWD = EdtPassWord.Text

                    Dim snoTafter As String
                    Dim snoTafterY As String = CInt(ffrmFistPromise.snotAfter.Substring(0, 4)) - 1911
                    Dim snoTafterD As String = ffrmFistPromise.snotAfter.Substring(4, 4)
                    snoTafter = snoTafterY & snoTafterD

                    Dim snoTbefore As String
                    Dim snoTbeforeY As String = CInt(ffrmFistPromise.snotBefore.Substring(0, 4)) - 1911
                    Dim snoTbeforeD As String = ffrmFistPromise.snotBefore.Substring(4, 4)
                    snoTbefore = snoTbeforeY & snoTbeforeD

                    cWorkLib.SetJsonDataParam1("isValidDate/" & snoTafter, sstatus, smsg)
                    If sstatus.Equals("N") Then
                        MessageBox.Show("憑證有效日期檢查錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        EdtPassWord.Focus()
                        Exit Sub
                    Else
                        Dim pIsFirst As String
                        pIsFirst = "isFirst/CLS?data=" & ffrmFistPromise.sCertSerialNnumber & "_" & HttpUtility.UrlEncode(cWorkLib.SetBase64String(ffrmFistPromise.sName)) & "&type=" & sr0
                        cWorkLib.SetJsonDataParam1(pIsFirst, sstatus, smsg)
                        ' "Y" means the card is already registered, so registration is refused and
                        ' smsg is shown.
                        If sstatus.Equals("Y") Then
                            MessageBox.Show("檢查此卡片是否已做過首次約定錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Else
                            If ffrmFistPromise.ShowDialog = DialogResult.OK Then
                                cWorkLib.SetJsonDataParamResult_PKI("data/add/CLS?data=", ffrmFistPromise.sID, ffrmFistPromise.sTECTYP, ffrmFistPromise.sName, ffrmFistPromise.sBirthday, ffrmFistPromise.sTECCTP, snoTbefore, snoTafter, ffrmFistPromise.sCertSerialNnumber, ffrmFistPromise.sEmail, ffrmFistPromise.sGetCardNO, sr0, sstatus, smsg)
                                If sstatus.Equals("N") Then
                                    MessageBox.Show("首次約定錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                                    EdtPassWord.Focus()
                                    Exit Sub
                                Else
                                End If
                            End If
                        End If

                    End If

                End If
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                ffrmFistPromise = Nothing
                Me.Show()
            End Try


        Else
            EdtPassWord.Focus()
            MessageBox.Show("請輸入PIN密碼!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim ffrmProxy As New frmProxy
        Try
            Me.Hide()
            ffrmProxy.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ffrmProxy.Close()
            ffrmProxy = Nothing
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Permission setup is only for the "0" login type. After reading the card and checking the
    ''' validity date and registration, it opens the server's permission page in the browser for
    ''' that certificate serial.
    ''' </summary>
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim sr0 As String = "0"
        If RadioButton1.Checked = True Then
            sr0 = "0"
        ElseIf RadioButton2.Checked = True Then
            sr0 = "1"
        End If
        ' Type "1" users are refused before the card is read.
        If sr0.Equals("0") = True Then

            If EdtPassWord.Text.Equals("") = False Then
                Dim ffrmFistPromise As New frmFistPromise
                Try
                    If GetCardInfo(EdtPassWord.Text, ffrmFistPromise, sr0) Then
                        Dim IsFirst As String = "N"
                        Dim sres As String = ""
                        ffrmFistPromise.sPWD = EdtPassWord.Text

                        Dim snoTafter As String
                        Dim snoTafterY As String = CInt(ffrmFistPromise.snotAfter.Substring(0, 4)) - 1911
                        Dim snoTafterD As String = ffrmFistPromise.snotAfter.Substring(4, 4)
                        snoTafter = snoTafterY & snoTafterD


                        Dim snoTbefore As String
                        Dim snoTbeforeY As String = CInt(ffrmFistPromise.snotBefore.Substring(0, 4)) - 1911
                        Dim snoTbeforeD As String = ffrmFistPromise.snotBefore.Substring(4, 4)
                        snoTbefore = snoTbeforeY & snoTbeforeD

                        cWorkLib.SetJsonDataParam1("isValidDate/" & snoTafter, sstatus, smsg)
                        If sstatus.Equals("N") Then
                            MessageBox.Show("憑證有效日期檢查錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            EdtPassWord.Focus()
                            Exit Sub
                        Else
                            Dim pIsFirst As String
                            pIsFirst = "isFirst/CLS?data=" & ffrmFistPromise.sCertSerialNnumber & "_" & HttpUtility.UrlEncode(cWorkLib.SetBase64String(ffrmFistPromise.sName)) & "&type=" & sr0
                            cWorkLib.SetJsonDataParam1(pIsFirst, sstatus, smsg)
                            If sstatus.Equals("Y") Then
                                ' The page address is built from the server name in the registry,
                                ' not from the county's server in purlList.
                                cWorkLib.CallBrowser("http://" & cWorkLib.GetRegistryWebServersName & "/login/setright?id=" & ffrmFistPromise.sCertSerialNnumber & "&type=" & sr0)
                            Else
                                MessageBox.Show("使用者名稱: " & ffrmFistPromise.sName & " ，尚未進行首次約定。請先登錄進行首次約定作業。", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                        End If
                    Else
                    End If
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    ffrmFistPromise = Nothing
                End Try


            Else
                EdtPassWord.Focus()
                MessageBox.Show("請輸入PIN密碼!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Else
            EdtPassWord.Focus()
            MessageBox.Show("代辦業者無法使用授權作業功能!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Set only by the Closing handler and read by Button1's Finally block to decide whether to
    ''' show the form again.
    ''' </summary>
    Dim pCloseMode As Boolean = False
    ''' <summary>
    ''' Asks the selected county's server for its start value and returns the raw reply text. It
    ''' returns Nothing if the call throws, and the message shown then uses smsg from this call or
    ''' an earlier one.
    ''' </summary>
    Public Function getSTART_CLSDAT()
        Try
            Dim sccc As String = ""
            ' The county's server goes in as the request's second argument, and the county must be
            ' in purlList, or the Item lookup throws.
            sccc = cWorkLib.SetJsonDataParam1Result("getSTART_CLSDAT", purlList.Item(cmbPAS.SelectedValue).url, sstatus, smsg)
            getSTART_CLSDAT = sccc
        Catch ex As Exception
            MessageBox.Show("營造業淨值取得是否可登打發生錯誤: " & smsg)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The form must have KeyPreview on for F12 to reach this handler when a child control has
    ''' focus. F12 reveals and ticks CheckBox1, which switches Button1 to the fixed server.
    ''' </summary>
    Private Sub frmnvocimain_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F12 Then
            CheckBox1.Visible = True
            CheckBox1.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' One county entry from the downloaded list: its code, display name and server, with the code
    ''' as the key in purlList.
    ''' </summary>
    Private Class urlList
        Private pPasCode As String = ""
        Public Property pasCode As String
            Get
                Return pPasCode
            End Get
            Set(value As String)
                pPasCode = value
            End Set
        End Property

        Private pPasName As String = ""
        Public Property pasName As String
            Get
                Return pPasName
            End Get
            Set(value As String)
                pPasName = value
            End Set
        End Property

        Private pUrl As String = ""
        Public Property url As String
            Get
                Return pUrl
            End Get
            Set(value As String)
                pUrl = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Filled once by DownloadPAS and never cleared, so a code that appears twice makes
    ''' Dictionary.Add throw.
    ''' </summary>
    Private purlList As New Dictionary(Of String, urlList)
    Dim SystemPath As String = Application.StartupPath
    ''' <summary>
    ''' Points the registry at the fixed server and downloads the county list to temp. It fills
    ''' cmbPAS and purlList from it, then moves any pending update files into the startup folder and
    ''' deletes the temporary files.
    ''' </summary>
    Public Sub DownloadPAS()
        ' The registry is only written when its stored server differs from the fixed value.
        If cFirstSetup_Lib.GetRegistryWebServers.Equals("203.0.113.55") = False Then
            cRegistryLib.SetRegistry("203.0.113.55")
        End If
        ' The transfer gives up connecting after 500 ms and overwrites any earlier copy. It shows no
        ' progress UI: Mono's VB runtime cannot build its progress dialog (NullReferenceException).
        My.Computer.Network.DownloadFile(cFirstSetup_Lib.GetDownloadPASUrl, SystemPath & "\temp\" & "DownloadPAS.txt", "", "", False, 500, True)

        '----------------------------------
        If File.Exists(SystemPath & "\temp\" & "DownloadPAS.txt") Then
            ' The rest runs only if the download produced a file; otherwise cmbPAS stays empty.
            Dim sFileSource As String = SystemPath & "\temp\" & "DownloadPAS.txt"
            Dim sFileTagPath As String = SystemPath & "\TempzipProgramUpdata\"
            Dim spPsw As String = ""
            Dim spasString As String = ReadTextTemp(sFileSource)
            ' The list format is "code@name@server" entries separated by ";". For example,
            ' "01@A@h1;02@B@h2" gives two counties, keyed "01" and "02".
            Dim sarrPasString() As String = spasString.Split(";")
            Dim sarrPas() As String
            Dim plist As New List(Of MailItem)
            ' An entry with fewer than three "@" parts, including an empty one, makes the index
            ' access throw, and that exception is not caught here.
            For i As Integer = 0 To sarrPasString.Count - 1
                Dim purl As New urlList
                sarrPas = sarrPasString(i).Split("@")
                purl.pasCode = sarrPas(0)
                purl.pasName = sarrPas(1)
                purl.url = sarrPas(2)
                Dim m As New MailItem(purl.pasCode, purl.pasName)
                plist.Add(m)
                ' The combo box gets display objects built from code and name, while the server
                ' stays in purlList under the same code for Button1 and getSTART_CLSDAT.
                purlList.Add(purl.pasCode, purl)
            Next
            ' Split always returns at least one element, so this test is always True and the combo
            ' box is always bound once the file exists.
            If sarrPasString.Count > 0 Then
                cmbPAS.DataSource = plist
                cmbPAS.DisplayMember = "code_desc"
                cmbPAS.ValueMember = "code_seq"
            End If


            If Directory.Exists(sFileTagPath) = False Then
                My.Computer.FileSystem.CreateDirectory(sFileTagPath)
            End If

            ' With overwrite set, the contents of the update folder are merged into the startup
            ' folder and replace files with the same names. The folder is created just before so
            ' the move always has a source.
            My.Computer.FileSystem.MoveDirectory(sFileTagPath, SystemPath, True)

            Dim sFiletag As String = SystemPath & "\temp\" & "DownloadPAS.txt"
            If Directory.Exists(SystemPath & "\temp\") = True Then
                If File.Exists(sFiletag) = True Then
                    My.Computer.FileSystem.DeleteFile(sFiletag)
                End If
            End If
            ' This removes the update folder if the move left it behind. AllDialogs can show the
            ' shell's delete progress and prompts.
            If Directory.Exists(sFileTagPath) = True Then
                My.Computer.FileSystem.DeleteDirectory(sFileTagPath, FileIO.UIOption.AllDialogs, FileIO.RecycleOption.DeletePermanently)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Reads the whole file with Encoding.Default and joins its lines with no separator, so line
    ''' breaks inside the county list are dropped. Closing the reader also closes the underlying
    ''' stream.
    ''' </summary>
    Function ReadTextTemp(sPathName As String)
        Dim sReadData As String = ""

        Dim objFsRead As New System.IO.FileStream(sPathName, System.IO.FileMode.Open)
        Dim objStrmRead As New System.IO.StreamReader(objFsRead, System.Text.Encoding.Default)

        ' Peek returns -1 at end of file, which ends the loop after the last line.
        While objStrmRead.Peek() > -1
            sReadData = sReadData & objStrmRead.ReadLine()
        End While

        objStrmRead.Close()

        Return sReadData
    End Function

    ''' <summary>
    ''' Runs on every close, including the Me.Close calls made inside other handlers.
    ''' </summary>
    Private Sub frmnvocimain_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        pCloseMode = True
    End Sub

    ''' <summary>
    ''' Opens a fixed page on the server named in the registry.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        cWorkLib.CallBrowser("http://" & cWorkLib.GetRegistryWebServersName & "/clsvalue/hidform")
    End Sub
End Class
