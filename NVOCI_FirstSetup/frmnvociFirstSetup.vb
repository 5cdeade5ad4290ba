' Runs a first-time setup dialog. On load it fills a combo box with 37 entries whose values are
' the strings "0" to "36". The two lookup functions turn that same index into a web-service URL or
' into a three-character code. The confirm button validates the optional proxy port through
' CheckDate and CheckInputCharType, then asks for confirmation. On Yes it stores the proxy host
' and port through RegistryLib when both are filled, and returns DialogResult.OK. The other button
' ends every running process named NVOCI_Main before closing, and a check box clears and disables
' the proxy fields.
Imports System.Drawing.Drawing2D
Imports System.Data.SqlClient
Imports CylaZa
Imports DevComponents.DotNetBar


Public Class frmnvociFirstSetup

    ''' <summary>
    ''' Used as the caption of the error message box in Button3_Click.
    ''' </summary>
    Private APP_NAME As String = "營造業承攬工程申報系統"

    Private cFirstSetup As New FirstSetup_Lib
    ''' <summary>
    ''' Held for the life of the form; its SetRegistry_Proxy call is where confirmed proxy settings
    ''' are stored.
    ''' </summary>
    Private cRegistryLib As RegistryLib = New RegistryLib

    Private sstatus As String
    Private smsg As String
    Private sCLSUNIPWD As String
    Private sCLISNAME As String
    Private sResultLoad As String


    Private Sub frmnvociFirstSetup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Binds the combo box here, so the list is filled before the form is first displayed.
        getCmbPAS(cmbPAS)
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        ' Every process named NVOCI_Main is killed first, so leaving setup this way also ends a
        ' running main program.
        CheckEXE()
        Me.Close()
    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Try
            Dim reply As DialogResult

            ' An empty string means the port passed or was left blank. Any other value is an error
            ' text, and CheckDate has already moved focus to the port box.
            Dim strMsg As String = CheckDate()
            If strMsg.Equals("") Then

                reply = MessageBox.Show("是否已設定完成?", "首次畫面設定", MessageBoxButtons.YesNo)

                If reply = DialogResult.Yes Then

                    ' Proxy settings are written only when both host and port are non-empty. A
                    ' host without a port, or a port without a host, is not stored.
                    If Not edtProxyServer.Text.Equals("") And Not edtport.Text.Equals("") Then

                        cRegistryLib.SetRegistry_Proxy(edtProxyServer.Text, edtport.Text)
                    End If

                    ' Setting DialogResult on a modally shown form closes it and hands OK back to
                    ' the caller. Answering No leaves the form open for more edits.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
            End If


        Catch ex As Exception
            ' Any exception from validation or the registry write is shown in full with
            ' ex.ToString, and DialogResult is left unset.
            MessageBox.Show("第一次安裝時發生問題: " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Public Sub CheckEXE()

        Dim oneP As Integer
        Dim allP() As Process
        If System.Diagnostics.Process.GetProcessesByName("NVOCI_Main").Length > 0 Then

            ' Kill is called on each process in this second snapshot of the list. It returns
            ' without waiting for the process to exit.
            allP = System.Diagnostics.Process.GetProcessesByName("NVOCI_Main")
            For oneP = 0 To allP.Length - 1
                allP(oneP).Kill()
            Next
        End If
        allP = Nothing

    End Sub

    Public Function CheckDate() As String

        ' The port is optional: the result stays "" when the port box is empty, and only a filled
        ' box is checked.
        Dim strMsg = ""
        If strMsg.Equals("") Then
            If Not edtport.Text.Equals("") Then
                ' IsNumeric alone accepts more than plain digits, so further checks follow to
                ' reject characters outside the single-byte range, such as full-width digits,
                ' and then signs, decimals, exponents and numbers outside the ports 1 to 65535.
                If Not IsNumeric(edtport.Text) Then
                    strMsg = "port : 輸入非數字資料"
                    edtport.Focus()
                ElseIf Not CheckInputCharType(edtport.Text) Then
                    strMsg = "port : 輸入非數字資料含有全形數字資料"
                    edtport.Focus()
                ElseIf edtport.Text Like "*[!0-9]*" OrElse edtport.Text.Length > 5 OrElse CInt(edtport.Text) < 1 OrElse CInt(edtport.Text) > 65535 Then
                    strMsg = "port : 請輸入1到65535的整數"
                    edtport.Focus()
                End If
            End If

        End If

        Return strMsg

    End Function

    ''' <summary>
    ''' Returns True when every character's Asc code lies between 1 and 254, and False at the first
    ''' character outside that range. An empty string returns True because the loop never runs. Asc
    ''' uses the system code page, so double-byte characters such as full-width digits give codes
    ''' outside that range.
    ''' </summary>
    Public Function CheckInputCharType(ByVal stud_no As String) As Boolean

        CheckInputCharType = True

        Dim ll_asc As Integer
        Dim li_i As Integer = 0
        Dim li_len As Integer = 0

        li_len = Len(stud_no)
        ' The scan runs from the last character to the first. The direction does not change the
        ' result, since any failing character ends the loop with False.
        For li_i = li_len To 1 Step -1
            ll_asc = Asc(Mid(stud_no, li_i, 1))
            If ll_asc > 0 And ll_asc < 255 Then Continue For
            CheckInputCharType = False
            Exit For
        Next

    End Function
    ''' <summary>
    ''' Builds a two-column table: column 0 holds the display name and column 1 holds the index
    ''' string used as the selected value. That index is the key that getCmbPAS(String) and
    ''' getCmbPASNO expect. Rows, URL branches and code branches must therefore stay in the same
    ''' order.
    ''' </summary>
    Public Sub getCmbPAS(ByRef cmbPAS As ComboBox)

        Dim oDt As New DataTable()

        Dim oDc As DataColumn = New DataColumn("縣市別", System.Type.GetType("System.String"))
        Dim oDc1 As DataColumn = New DataColumn("value", System.Type.GetType("System.String"))

        oDt.Columns.Add(oDc)
        oDt.Columns.Add(oDc1)

        ' The bound 0 To 36 is inclusive and gives 37 rows, matching the fixed assignments below.
        ' A new entry needs a higher bound here, a new row value, and a new branch in both lookup
        ' functions.
        For i As Int32 = 0 To 36
            oDt.Rows.Add(oDt.NewRow())
        Next

        oDt.Rows(0).Item(0) = "台北市"
        oDt.Rows(1).Item(0) = "高雄市"
        oDt.Rows(2).Item(0) = "連江縣"
        oDt.Rows(3).Item(0) = "金門縣"
        oDt.Rows(4).Item(0) = "基隆市"
        oDt.Rows(5).Item(0) = "宜蘭縣"
        oDt.Rows(6).Item(0) = "新北市"
        oDt.Rows(7).Item(0) = "桃園市"
        oDt.Rows(8).Item(0) = "新竹市"
        oDt.Rows(9).Item(0) = "新竹縣"
        oDt.Rows(10).Item(0) = "苗栗縣"
        oDt.Rows(11).Item(0) = "台中市"
        oDt.Rows(12).Item(0) = "彰化縣"
        oDt.Rows(13).Item(0) = "南投縣"
        oDt.Rows(14).Item(0) = "雲林縣"
        oDt.Rows(15).Item(0) = "嘉義市"
        oDt.Rows(16).Item(0) = "嘉義縣"
        oDt.Rows(17).Item(0) = "台南市"
        oDt.Rows(18).Item(0) = "屏東縣"
        oDt.Rows(19).Item(0) = "花蓮縣"
        oDt.Rows(20).Item(0) = "台東縣"
        oDt.Rows(21).Item(0) = "澎湖縣"
        oDt.Rows(22).Item(0) = "玉山國家公園"
        oDt.Rows(23).Item(0) = "陽明山國家公園"
        oDt.Rows(24).Item(0) = "雪霸國家公園"
        oDt.Rows(25).Item(0) = "金門國家公園"
        oDt.Rows(26).Item(0) = "墾丁國家公園"
        oDt.Rows(27).Item(0) = "太魯閣國家公園"
        oDt.Rows(28).Item(0) = "台江國家公園"
        oDt.Rows(29).Item(0) = "海洋國家公園"
        oDt.Rows(30).Item(0) = "新竹科學園區"
        oDt.Rows(31).Item(0) = "中部科學園區"
        oDt.Rows(32).Item(0) = "南部科學園區"
        oDt.Rows(33).Item(0) = "屏東農科園區"
        oDt.Rows(34).Item(0) = "國道高速公路局"
        oDt.Rows(35).Item(0) = "經濟部加工出口區"
        oDt.Rows(36).Item(0) = "臺北水源特定區"

        oDt.Rows(0).Item(1) = "0"
        oDt.Rows(1).Item(1) = "1"
        oDt.Rows(2).Item(1) = "2"
        oDt.Rows(3).Item(1) = "3"
        oDt.Rows(4).Item(1) = "4"
        oDt.Rows(5).Item(1) = "5"
        oDt.Rows(6).Item(1) = "6"
        oDt.Rows(7).Item(1) = "7"
        oDt.Rows(8).Item(1) = "8"
        oDt.Rows(9).Item(1) = "9"
        oDt.Rows(10).Item(1) = "10"
        oDt.Rows(11).Item(1) = "11"
        oDt.Rows(12).Item(1) = "12"
        oDt.Rows(13).Item(1) = "13"
        oDt.Rows(14).Item(1) = "14"
        oDt.Rows(15).Item(1) = "15"
        oDt.Rows(16).Item(1) = "16"
        oDt.Rows(17).Item(1) = "17"
        oDt.Rows(18).Item(1) = "18"
        oDt.Rows(19).Item(1) = "19"
        oDt.Rows(20).Item(1) = "20"
        oDt.Rows(21).Item(1) = "21"
        oDt.Rows(22).Item(1) = "22"
        oDt.Rows(23).Item(1) = "23"
        oDt.Rows(24).Item(1) = "24"
        oDt.Rows(25).Item(1) = "25"
        oDt.Rows(26).Item(1) = "26"
        oDt.Rows(27).Item(1) = "27"
        oDt.Rows(28).Item(1) = "28"
        oDt.Rows(29).Item(1) = "29"
        oDt.Rows(30).Item(1) = "30"
        oDt.Rows(31).Item(1) = "31"
        oDt.Rows(32).Item(1) = "32"
        oDt.Rows(33).Item(1) = "33"
        oDt.Rows(34).Item(1) = "34"
        oDt.Rows(35).Item(1) = "35"
        oDt.Rows(36).Item(1) = "36"

        ' After binding, SelectedValue returns the column 1 string, which can be passed straight
        ' to getCmbPAS(String).
        cmbPAS.DataSource = oDt
        cmbPAS.DisplayMember = "縣市別"
        cmbPAS.ValueMember = "value"


    End Sub

    ''' <summary>
    ''' This overload maps the index string to a host, then adds the http scheme in front and the
    ''' fixed LicenseDAO service path after it. Several keys share one host, among them 2, 22, 24 to
    ''' 26, 28 and 29, and also 30 and 31. Key "13" carries an explicit port in its host part.
    ''' </summary>
    Public Function getCmbPAS(ByVal cmbPAS As String) As String

        Dim url As String = ""

        ' Matching is exact string comparison, so text such as "05" or " 5" does not match any key
        ' and falls to the Else branch.
        If cmbPAS = "0" Then
            url = "163.29.37.234"

        ElseIf cmbPAS = "1" Then
            url = "163.29.241.127"

        ElseIf cmbPAS = "2" Then
            url = "cpabm.cpami.gov.tw"

        ElseIf cmbPAS = "3" Then
            url = "build.kinmen.gov.tw"

        ElseIf cmbPAS = "4" Then
            url = "master.klcg.gov.tw"

        ElseIf cmbPAS = "5" Then
            url = "building.e-land.gov.tw"

        ElseIf cmbPAS = "6" Then
            url = "building-apply.publicwork.ntpc.gov.tw"

        ElseIf cmbPAS = "7" Then
            url = "163.29.253.150"

        ElseIf cmbPAS = "8" Then
            url = "build.hccg.gov.tw"

        ElseIf cmbPAS = "9" Then
            url = "163.29.185.164"

        ElseIf cmbPAS = "10" Then
            url = "163.29.206.13"

        ElseIf cmbPAS = "11" Then
            url = "210.69.115.47"

        ElseIf cmbPAS = "12" Then
            url = "210.69.54.179"

        ElseIf cmbPAS = "13" Then
            url = "build.nantou.gov.tw:8080"

        ElseIf cmbPAS = "14" Then
            url = "build.yunlin.gov.tw"

        ElseIf cmbPAS = "15" Then
            url = "163.29.100.51"

        ElseIf cmbPAS = "16" Then
            url = "ga.cyhg.gov.tw"

        ElseIf cmbPAS = "17" Then
            url = "210.69.40.24"

        ElseIf cmbPAS = "18" Then
            url = "cpamiuser.pthg.gov.tw"

        ElseIf cmbPAS = "19" Then
            url = "210.69.167.15"

        ElseIf cmbPAS = "20" Then
            url = "build.taitung.gov.tw"

        ElseIf cmbPAS = "21" Then

            url = "building.penghu.gov.tw"
        ElseIf cmbPAS = "22" Then
            url = "cpabm.cpami.gov.tw"

        ElseIf cmbPAS = "23" Then
            url = "building.ymsnp.gov.tw"

        ElseIf cmbPAS = "24" Then
            url = "cpabm.cpami.gov.tw"

        ElseIf cmbPAS = "25" Then
            url = "cpabm.cpami.gov.tw"

        ElseIf cmbPAS = "26" Then
            url = "cpabm.cpami.gov.tw"

        ElseIf cmbPAS = "27" Then
            url = "building.taroko.gov.tw"

        ElseIf cmbPAS = "28" Then
            url = "cpabm.cpami.gov.tw"

        ElseIf cmbPAS = "29" Then
            url = "cpabm.cpami.gov.tw"

        ElseIf cmbPAS = "30" Then
            url = "build.sipa.gov.tw"

        ElseIf cmbPAS = "31" Then
            url = "build.sipa.gov.tw"

        ElseIf cmbPAS = "32" Then
            url = "210.66.237.60"

        ElseIf cmbPAS = "33" Then
            url = "bms.pabp.gov.tw"

        ElseIf cmbPAS = "34" Then
            url = "210.69.213.21"

        ElseIf cmbPAS = "35" Then
            url = "163.29.43.96"

        ElseIf cmbPAS = "36" Then
            url = "210.69.129.127"

        Else

            ' An unknown key leaves the host empty. The returned URL then has the scheme and
            ' service path but no host between them.
            url = ""

        End If


        Return "http://" & url & "/DecNetWorkWebService/services/LicenseDAO"

    End Function

    ''' <summary>
    ''' Unlike the URL overload, this takes the index as an Integer. Indexes 0 to 36 each return a
    ''' fixed three-character code, in the same order as the combo box rows.
    ''' </summary>
    Public Function getCmbPASNO(ByVal cmbPAS As Integer) As String


        If cmbPAS = 0 Then
            Return "G00"

        ElseIf cmbPAS = 1 Then
            Return "H00"

        ElseIf cmbPAS = 2 Then
            Return "J10"

        ElseIf cmbPAS = 3 Then
            Return "J20"

        ElseIf cmbPAS = 4 Then
            Return "I10"

        ElseIf cmbPAS = 5 Then
            Return "I20"

        ElseIf cmbPAS = 6 Then
            Return "I30"

        ElseIf cmbPAS = 7 Then
            Return "I40"

        ElseIf cmbPAS = 8 Then
            Return "I50"

        ElseIf cmbPAS = 9 Then
            Return "I60"

        ElseIf cmbPAS = 10 Then
            Return "I70"

        ElseIf cmbPAS = 11 Then
            Return "I80"

        ElseIf cmbPAS = 12 Then
            Return "IA0"

        ElseIf cmbPAS = 13 Then
            Return "IB0"

        ElseIf cmbPAS = 14 Then
            Return "IC0"

        ElseIf cmbPAS = 15 Then
            Return "ID0"

        ElseIf cmbPAS = 16 Then
            Return "IE0"

        ElseIf cmbPAS = 17 Then
            Return "IF0"

        ElseIf cmbPAS = 18 Then
            Return "II0"

        ElseIf cmbPAS = 19 Then
            Return "IJ0"

        ElseIf cmbPAS = 20 Then
            Return "IK0"

        ElseIf cmbPAS = 21 Then
            Return "IL0"

        ElseIf cmbPAS = 22 Then
            Return "A10"

        ElseIf cmbPAS = 23 Then
            Return "A20"

        ElseIf cmbPAS = 24 Then
            Return "A30"

        ElseIf cmbPAS = 25 Then
            Return "A40"

        ElseIf cmbPAS = 26 Then
            Return "A50"

        ElseIf cmbPAS = 27 Then
            Return "A60"

        ElseIf cmbPAS = 28 Then
            Return "A70"

        ElseIf cmbPAS = 29 Then
            Return "A80"

        ElseIf cmbPAS = 30 Then
            Return "B10"

        ElseIf cmbPAS = 31 Then
            Return "B20"

        ElseIf cmbPAS = 32 Then
            Return "B30"

        ElseIf cmbPAS = 33 Then
            Return "B40"

        ElseIf cmbPAS = 34 Then
            Return "C10"

        ElseIf cmbPAS = 35 Then
            Return "C20"

        ElseIf cmbPAS = 36 Then
            Return "C30"

        Else

        End If

        ' Any index outside 0 to 36 falls through the empty Else to this line and gets the same
        ' code as index 7. For example, -1 or 37 returns "I40".
        Return "I40"
    End Function

    ''' <summary>
    ''' Checking the box clears and disables both proxy fields, so CheckDate skips the port and
    ''' Button3_Click writes no proxy. Unchecking re-enables the fields empty, because the earlier
    ''' text is not restored.
    ''' </summary>
    Private Sub CheckBoxX1_CheckedChanged(sender As Object, e As EventArgs) Handles CheckBoxX1.CheckedChanged
        If CheckBoxX1.Checked Then
            edtProxyServer.Enabled = False
            edtProxyServer.Text = ""
            edtport.Enabled = False
            edtport.Text = ""
        Else
            edtProxyServer.Enabled = True
            edtport.Enabled = True
        End If

    End Sub

End Class
