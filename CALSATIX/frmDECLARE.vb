' A Windows form for filing contracted work: on load it fetches the company's case list from a web
' service into MyDataView, then the user ticks cases, enters the settlement date, net value,
' mobile and e-mail, and saves. Saving runs CheckDate first. CheckDate validates the fields in a
' fixed order, counts ticked rows into i_COUNT and asks the service about invoices not yet
' uploaded. Button1_Click then picks one of four paths from i_COUNT and CheckBox1. The fields
' sstatus and smsg hold the outcome of the latest cWorkLib service call and are read right after
' each call.
Imports System.Data.SqlClient
Imports System.Threading.Thread
Imports PelraRa.publicLib
Imports GarbeVia.QueryDECLARE

Public Class frmDECLARE
    Dim APP_NAME As String = "營造業承攬工程申報系統"
    Dim SystemPath As String = Application.StartupPath
    Dim cQueryDECLARE As New GarbeVia.QueryDECLARE
    Dim cWorkLib As New PelraRa.publicLib
    Dim sDataFileName As String
    ''' <summary>
    ''' Read right after each cWorkLib service call: "Y" is taken as success, and any other value
    ''' shows smsg to the user.
    ''' </summary>
    Dim sstatus As String
    Dim smsg As String
    Dim drv As DataRowView
    Property WorkSEQNO As String
    Property WorkUSERID As String
    Property WorkCLSUNI As String
    Property WorkUSERID_Name As String
    Property CLSUNI_NAME As String
    ''' <summary>
    ''' Stays Nothing when the first fetch fails; Load tests for that and closes the form, so the
    ''' tick, check and save code can assume it is set.
    ''' </summary>
    Dim MyDataView As DataView
    ''' <summary>
    ''' Number of ticked rows, recounted by every CheckDate call and then read by Button1_Click.
    ''' </summary>
    Dim i_COUNT As Integer = 0

    '全選 
    Sub SetCheckAll(ByVal sType As Boolean)
        Dim mrow As Integer = 0
        ' Rows are reached through the view's underlying table by position, so every row is set,
        ' whatever filter or sort the view has.
        For Each rRow As DataRow In MyDataView.Table.Rows
            MyDataView.Table.Rows(mrow).Item("勾選") = sType
            mrow += 1
        Next
    End Sub

    '取得案件資料
    Sub GetQueryDataToDataGridView()
        Try
            ' The same file name is later reused by the no-data filing path in Button1_Click.
            sDataFileName = cWorkLib.GetDataFileName(WorkCLSUNI)
            cWorkLib.SetJsonDataParam("getClsWork_T_DECLARE", sDataFileName, sstatus, smsg, WorkCLSUNI, WorkUSERID)
            If sstatus = "Y" Then
                cWorkLib.CallZipText(sDataFileName)
                ' The returned view backs all later ticking, checking and saving.
                MyDataView = cQueryDECLARE.CallWebServices_CLSWork_T(DataGridView1, sDataFileName)
            Else
                MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " & smsg & "  " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    '檢查輸入資料
    Public Function CheckDate() As String
        ' An empty errormsg means valid. Each block runs only while errormsg is still empty, so
        ' the first failing check's message is returned; for example, a blank net value hides a
        ' bad mobile number.
        Dim errormsg As String = ""
        Dim myDate As String
        ''檢查日期格式--------------------------------------------------
        If errormsg.Equals("") Then
            ' A blank date is skipped here and only reported by the blank check further down,
            ' after the net-value checks.
            If Not EdtCLSDAT.Text.Equals("") Then
                Try
                    If Not IsNumeric(EdtCLSDAT.Text) Then
                        errormsg = "結算日期  : 輸入非數字資料"
                        EdtCLSDAT.Focus()
                    ElseIf Not cWorkLib.CheckInputCharType(EdtCLSDAT.Text) Then
                        errormsg = "結算日期 : 輸入非數字資料含有全形數字資料"
                        EdtCLSDAT.Focus()
                    Else
                        ' The digits are laid out as year/month/day before IsDate, e.g. 1130531
                        ' becomes "113/05/31"; a value too large for Integer throws and is refused
                        ' as not a date.
                        myDate = Format(CType(EdtCLSDAT.Text, Integer), "000/00/00")
                        If Not IsDate(myDate) Then
                            errormsg = "結算日期  : 輸入非日期資料"
                            EdtCLSDAT.Focus()
                        End If
                    End If
                Catch ex As Exception
                    errormsg = "結算日期  : 輸入非日期資料"
                    EdtCLSDAT.Focus()
                End Try

            End If
        End If
        ''檢查資本總額------------------------------------------------- 
        If errormsg.Equals("") Then
            If EdtCLSTOTAL.Text.Equals("") Then
                errormsg = "淨值  : 此欄位不可為空白"
                EdtCLSTOTAL.Focus()
            Else
                If Not cWorkLib.CheckInputCharType(EdtCLSTOTAL.Text) Then
                    errormsg = "淨值 : 輸入非數字資料含有全形數字資料"
                    EdtCLSTOTAL.Focus()
                End If
            End If

        End If
        If errormsg.Equals("") Then
            If Not EdtCLSTOTAL.Text.Equals("") Then
                Dim mcls As Double
                Try
                    mcls = CType(EdtCLSTOTAL.Text, Double)
                    ' Only negative values are rejected; zero passes, and text that cannot be
                    ' parsed is refused as not a number.
                    If mcls < 0 Then
                        errormsg = "淨值 : 負數承攬工程，未辦增資受罰"
                        EdtCLSTOTAL.Focus()
                    End If
                Catch ex As Exception
                    errormsg = "淨值  : 輸入非數字資料"
                    EdtCLSTOTAL.Focus()
                End Try
            End If
        End If

        ''檢查結算日期 ----------------------------------------
        If errormsg.Equals("") Then
            If EdtCLSDAT.Text.Equals("") Then
                errormsg = "結算日期  : 此欄位不可為空白"
                EdtCLSDAT.Focus()
            Else
                If Not cWorkLib.CheckInputCharType(EdtCLSDAT.Text) Then
                    errormsg = "結算日期 : 輸入非數字資料含有全形數字資料"
                    EdtCLSDAT.Focus()
                End If
            End If

        End If

        i_COUNT = 0
        ''檢查是否有選取 --------------------------------------
        For Each dr As DataRow In MyDataView.Table.Rows
            Try
                If CType(dr.Item("勾選"), Boolean) Then
                    i_COUNT += 1
                End If
            Catch
            End Try

        Next
        If errormsg.Equals("") Then
            ' Ticking CheckBox1 (no-data filing) lets zero ticked rows pass this check.
            If i_COUNT = 0 And Not CheckBox1.Checked Then
                errormsg = "尚未勾選任何資料,請勾選上傳案件!!"
                EdtCLSYY.Focus()
            End If
        End If

        ''檢查是否明細還有發票資料未上傳 --------------------------------------
        If Not CheckBox1.Checked Then
            If errormsg.Equals("") Then
                ' Every row is queried, ticked or not. The loop does not stop at a blocking row,
                ' so a later row's message replaces an earlier one.
                For Each dr As DataRow In MyDataView.Table.Rows
                    Try
                        Dim tCOUNT As String = cWorkLib.SetJsonDataParam1Result("getCheckBDMLISTCount", CType(dr.Item("案件編號"), String), sstatus, smsg)
                        Dim mCOUNT() As String
                        Dim mCOUNT1 As Integer = 0
                        Dim mCOUNT2 As Integer = 0
                        Try
                            ' The service reply is read as "a_b", and only b, the count of
                            ' invoices still not uploaded, blocks filing; e.g. "3_1" blocks. A
                            ' reply that does not split into two integers blocks filing too.
                            mCOUNT = tCOUNT.Split("_")
                            mCOUNT1 = CType(mCOUNT(0), Integer)
                            mCOUNT2 = CType(mCOUNT(1), Integer)
                        Catch ex As Exception
                            errormsg = "檢查是否有未上傳的發票發生錯誤 : " & smsg
                        End Try
                        ' After a parse failure mCOUNT2 is still 0, so the parse-error message
                        ' stays unless a later row replaces it.
                        If mCOUNT2 > 0 Then
                            errormsg = "發現有未上傳發票資料,工程名稱為 : " + dr.Item("工程名稱")
                            EdtMOBILE.Focus()
                        End If
                    Catch ex As Exception
                        ' A failure of the call itself only shows a box and leaves errormsg
                        ' unchanged, so the check does not block filing in that case.
                        MessageBox.Show("檢查是否有未上傳的發票發生錯誤 : " & ex.Message)
                    End Try
                Next
            End If
        End If

        ''檢查手機----------------------------------------
        If errormsg.Equals("") Then
            If EdtMOBILE.Text.Equals("") Then
                errormsg = "手機  : 此欄位不可為空白"
                EdtMOBILE.Focus()
            ElseIf Not IsMOBILE(EdtMOBILE.Text) Then
                errormsg = "手機位格式不正確(例: 0935123456)"
                EdtMOBILE.Focus()
            ElseIf EdtMOBILE.Text.Length <> 10 Then
                errormsg = "手機  : 請輸入10碼手機電話"
                EdtMOBILE.Focus()
            Else
                ' .NET's \d also matches full-width digits, so IsMOBILE alone does not exclude
                ' them; this call does.
                If Not cWorkLib.CheckInputCharType(EdtMOBILE.Text) Then
                    errormsg = "手機 : 輸入非數字資料含有全形數字資料"
                    EdtMOBILE.Focus()
                End If
            End If
        End If
        ''檢查郵件地址
        If errormsg.Equals("") Then
            If EdtEMAIL.Text.Equals("") Then
                errormsg = "電子郵件  : 此欄位不可為空白"
                EdtEMAIL.Focus()
            ElseIf Not IsValidEmail(EdtEMAIL.Text) Then
                errormsg = "電子郵件格式不正確(例xxx@yahoo.com.tw)"
                EdtEMAIL.Focus()
            Else
                If Not cWorkLib.CheckInputCharType(EdtEMAIL.Text) Then
                    errormsg = "電子郵件 : 輸入非數字資料含有全形數字資料"
                    EdtEMAIL.Focus()
                End If
            End If
        End If
        Return errormsg
    End Function

    Private Sub frmDECLARE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        GetQueryDataToDataGridView()
        '案件資料取得失敗 (訊息已顯示): 無案件清單無法申報
        If MyDataView Is Nothing Then
            Close()
            Return
        End If
        MessageBox.Show("電子申報者總表需填報印製上傳!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        ' If any row is already ticked when the list loads, the no-data option is locked so the
        ' two cannot be combined.
        For Each dr As DataRow In MyDataView.Table.Rows
            If CType(dr.Item("勾選"), Boolean) Then
                CheckBox1.Enabled = False
            End If
        Next

        Dim iYear As Date = DateTime.Now
        ' The year minus 1911 is joined with "0531"; in 2024 this gives "1130531", which CheckDate
        ' lays out as "113/05/31".
        EdtCLSDAT.Text = iYear.Year - 1911 & "0531"


        EdtCLSYY.Text = ""
        EdtCLSYY.Focus()


    End Sub

    ''' <summary>
    '存檔
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click

        ' errorMSG is acted on only in the first two branches below; the last two show their own
        ' messages whatever it holds.
        Dim errorMSG = CheckDate()
        ' i_COUNT is filled only inside CheckDate, so CheckDate must run before this test.
        If i_COUNT > 0 And CheckBox1.Checked = False Then '有勾選資料，沒有勾選無資料申報
            If errorMSG.Equals("") Then
                sDataFileName = cWorkLib.GetDataFileName(WorkCLSUNI)
                ' The view is written into the data file, passing the grid's current row index,
                ' before the upload call sends that file name.
                cWorkLib.setCLSVALUE_T_JsonAndToZip(MyDataView, DataGridView1.CurrentRow.Index, sDataFileName)
                cWorkLib.SetJsonDataParamALL("setCLSVALUE_T_I", sstatus, smsg, sDataFileName, WorkCLSUNI, EdtCLSYY.Text, EdtCLSTOTAL.Text, EdtCLSDAT.Text, EdtMOBILE.Text, EdtEMAIL.Text, WorkUSERID_Name)

                If sstatus.Equals("Y") Then
                    MessageBox.Show("選取案件已完成申報!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Close()
                Else
                    ' Any reply containing "違" splits into more than one part and is reported as
                    ' already filed; other replies are shown as they are.
                    Dim SplitStr As String() = smsg.Split("違")
                    If SplitStr.Length > 1 Then
                        MessageBox.Show("營業登記證號:" & WorkCLSUNI & " " & CLSUNI_NAME & "已申報過,無法再申報!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("申報時發生問題: " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Else
                MessageBox.Show("申報時發生問題: " & errorMSG, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf i_COUNT = 0 And CheckBox1.Checked = True Then '沒有勾選資料，但是有勾選無資料申報
            If errorMSG.Equals("") Then
                ' No file is written on this path; the call reuses sDataFileName from the last
                ' fetch.
                cWorkLib.SetJsonDataParamALL("setCLSVALUE_T_I_0", sstatus, smsg, sDataFileName, WorkCLSUNI, EdtCLSYY.Text, EdtCLSTOTAL.Text, EdtCLSDAT.Text, EdtMOBILE.Text, EdtEMAIL.Text, WorkUSERID_Name)
                If sstatus.Equals("Y") Then
                    MessageBox.Show("已完成申報!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Close()
                Else
                    Dim SplitStr As String() = smsg.Split("違")
                    If SplitStr.Length > 1 Then
                        MessageBox.Show("營業登記證號:" & WorkCLSUNI & " " & CLSUNI_NAME & "已申報過,無法再申報!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        MessageBox.Show("申報時發生問題: " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            Else
                MessageBox.Show("申報時發生問題: " & errorMSG, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        ElseIf i_COUNT > 0 And CheckBox1.Checked = True Then  '有勾選資料，但是又勾選無資料申報
            MessageBox.Show("有勾選申報案件,請依畫面指示操作系統,取消(無資料申報)勾選!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Else '沒有勾選資料，也沒勾選無資料申報
            MessageBox.Show("申報案件無簽約日期或當年度無資料可申報請勾選(無資料申報)", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        Call SetCheckAll(True)
    End Sub

    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Call SetCheckAll(False)
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub


    Private Sub EdtCLSTOTAL_LostFocus(sender As Object, e As EventArgs) Handles EdtCLSTOTAL.LostFocus
        Try
            ' For example, "1234567" becomes "1,234,567". Text that Convert.ToDecimal rejects is
            ' left unchanged, and CheckDate reports it later.
            EdtCLSTOTAL.Text = String.Format("{0:#,0}", Convert.ToDecimal(EdtCLSTOTAL.Text))
        Catch ex As Exception
        End Try

    End Sub
    '檢查email格式
    Function IsValidEmail(ByVal strIn As String) As Boolean
        Return System.Text.RegularExpressions.Regex.IsMatch(strIn, "^([a-zA-Z0-9_\-\.]+)@((\[[0-9]{1,3}\.[0-9]{1,3}\.[0-9]{1,3}\.)|(([a-zA-Z0-9\-]+\.)+))([a-zA-Z]{2,4}|[0-9]{1,3})(\]?)$")
    End Function

    '檢查手機格式
    Public Shared Function IsMOBILE(ByVal strMOBILE As String) As Boolean
        ' The pattern needs exactly "09" plus eight digits: "0935123456" passes, while "935123456"
        ' and "+886935123456" fail.
        Const MOBILE As String = "^09\d{8}$" '手機號碼格式
        Dim reg1 As New System.Text.RegularExpressions.Regex(MOBILE)
        If (Not reg1.IsMatch(strMOBILE)) Then

            Return False
        End If

        Return True
    End Function

    Private Sub frmDECLARE_Shown(sender As Object, e As EventArgs) Handles Me.Shown


        ' Shown is raised once per form instance, so these handlers attach once. Enter in the
        ' mobile and e-mail boxes then acts like Tab, as it does in the net-value box.
        AddHandler EdtMOBILE.KeyUp, AddressOf EdtCLSTOTAL_KeyUp
        AddHandler EdtEMAIL.KeyUp, AddressOf EdtCLSTOTAL_KeyUp
    End Sub
    Private Sub EdtCLSTOTAL_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles EdtCLSTOTAL.KeyUp

        If e.KeyCode = Keys.Enter Then
            ' Enter is turned into a Tab keystroke, so focus moves to the next control in tab
            ' order.
            SendKeys.Send("{tab}")
        End If
    End Sub


End Class
