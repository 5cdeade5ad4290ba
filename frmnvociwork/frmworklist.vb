' Lists and edits the 估驗 (valuation) rows of one construction case, holding them in MyDataView, a
' DataView that a remote service fills and receives as zipped JSON data files. The caller sets the
' public case properties before the form loads. Load fetches the rows through
' GetQueryDataToDataGridView, which binds the edit boxes to MyDataView, and SetButton enables
' buttons from DataStatus and the case state. Insert and Update put the form into an edit state
' with the grid disabled. Save copies the boxes into the table, validates with CheckDate, sends
' the row, pushes the new total from SunMONEY, then reloads, so the service's copy replaces the
' local rows.
Imports System
Imports System.Data
Imports System.Data.SqlClient
Imports System.Web
Imports GarbeVia
Imports PelraRa
Imports MELSATOR

Public Class frmworklist
    ''' <summary>
    ''' Used as the caption of every message box the form shows.
    ''' </summary>
    Dim APP_NAME As String = "營造業承攬工程申報系統"
    Dim SystemPath As String = Application.StartupPath
    Dim cQueryWork As New QueryWork
    Dim cQueryCLSWORKLIST_T As New QueryCLSWORKLIST_T
    ''' <summary>
    ''' Helper that performs the service calls, builds the data file names, zips and unzips files
    ''' and uploads files.
    ''' </summary>
    Dim cWorkLib As New publicLib
    Dim sDataFileName As String
    Dim sstatus As String
    Dim smsg As String

    ''' <summary>
    ''' Grid row index saved when Insert or Update starts, so Clear and Save can reselect that row
    ''' after the grid is rebuilt.
    ''' </summary>
    Dim NowRowC As Integer
    ''' <summary>
    ''' Row added by Call_ClearInsToDataView; Call_InsToDataView later writes the entered values
    ''' into this same row.
    ''' </summary>
    Dim drv As DataRowView
    ''' <summary>
    ''' Set once the boxes have been bound. GetQueryDataToDataGridView uses it to remove the old
    ''' bindings before binding a new view, since WinForms throws if a second binding targets the
    ''' same control property.
    ''' </summary>
    Dim FirstSetDataBindings As Boolean = False
    ''' <summary>
    ''' Replaced on every reload with the view returned by the query, so any binding or row index
    ''' taken from an earlier view no longer applies after GetQueryDataToDataGridView runs.
    ''' </summary>
    Dim MyDataView As DataView

    Public Property WorkSEQNO As String   '工程編號 
    Public Property WorkUSERID As String  'USER_ID
    Public Property WorkUSERID_Name As String
    Public Property WorkCLSUNI As String
    Public Property CLSUNI_NAME As String
    Public Property WorkCASENO As String '案件編號
    Public Property WORKNAME As String
    ''' <summary>
    ''' Case state. Its first character must be "0" before any add, update or delete is allowed, and
    ''' "5" also enables the upload button. Load and SetButton take Substring(0, 1) of it, so it
    ''' must be set to a non-empty value before the form is shown.
    ''' </summary>
    Public Property WorkSENDED As String

    Public Property money_a As String  '契約金額（A）
    Public Property money_b As String '非屬營造業營業範圍之承攬金額（B）  
    Public Property money_c As String '轉交金額（C）
    Public Property money_d As String '估驗金額合計（D）
    Public Property s_MON_HIST_ALL As String '估驗已使用金額
    Public Property AUTHORITY As String
    Dim DataStatusName As String
    ''' <summary>
    ''' Drives SetButton. Until Load sets Query, it holds the enum default 0, which is Delete.
    ''' </summary>
    Dim DataStatus As DataType
    Private Enum DataType As Integer
        Delete = 0      '刪除
        Updata = 1      '更新
        Insert = 2      '新增
        Clear = 3       '清除
        Save = 4        '儲存
        Query = 5       '查詢
    End Enum

    ''' <summary>
    ''' Button rules. With AUTHORITY "0", or a case state not starting with "0", every edit button
    ''' is disabled. Otherwise the buttons follow DataStatus. In the Query and Delete branches some
    ''' buttons keep whatever state they had, because those branches do not set them. The "5" check
    ''' runs last, so it re-enables upload even after the disabling branch.
    ''' </summary>
    Sub SetButton()
        '   按鈕控制
        If AUTHORITY.Equals("0") = True Or WorkSENDED.Substring(0, 1).Equals("0") = False Then
            BtnIns.Enabled = False
            BtnUpdata.Enabled = False
            ButDelete.Enabled = False
            ButClear.Enabled = False
            ButSave.Enabled = False
            ButUpFile.Enabled = False
        Else
            If DataStatus = DataType.Insert Then
                BtnIns.Enabled = False
                BtnUpdata.Enabled = False
                ButDelete.Enabled = False
                ButClear.Enabled = True
                ButSave.Enabled = True
                ButUpFile.Enabled = True
            ElseIf DataStatus = DataType.Updata Then
                BtnIns.Enabled = False
                BtnUpdata.Enabled = False
                ButDelete.Enabled = False
                ButClear.Enabled = True
                ButSave.Enabled = True
                ButUpFile.Enabled = True
            ElseIf DataStatus = DataType.Clear Then
                BtnIns.Enabled = True
                If DataGridView1.Rows.Count <> 0 Then
                    BtnUpdata.Enabled = True
                    ButDelete.Enabled = True
                Else
                    BtnUpdata.Enabled = False
                    ButDelete.Enabled = False
                End If
                ButClear.Enabled = False
                ButSave.Enabled = False
                ButUpFile.Enabled = False
            ElseIf DataStatus = DataType.Query Then
                If DataGridView1.Rows.Count <> 0 Then
                    BtnUpdata.Enabled = True
                    ButDelete.Enabled = True
                Else
                    BtnUpdata.Enabled = False
                    ButDelete.Enabled = False
                End If
                ButClear.Enabled = False
                ButSave.Enabled = False
                ButUpFile.Enabled = False
            ElseIf DataStatus = DataType.Save Then
                ' After a save, Delete is enabled whether or not the grid has rows, unlike the
                ' Clear, Query and Delete branches.
                BtnIns.Enabled = True
                If DataGridView1.Rows.Count <> 0 Then
                    BtnUpdata.Enabled = True
                Else
                    BtnUpdata.Enabled = False
                End If
                ButDelete.Enabled = True
                ButClear.Enabled = False
                ButSave.Enabled = False
                ButUpFile.Enabled = False
            ElseIf DataStatus = DataType.Delete Then
                If DataGridView1.Rows.Count <> 0 Then
                    BtnUpdata.Enabled = True
                    ButDelete.Enabled = True
                Else
                    BtnUpdata.Enabled = False
                    ButDelete.Enabled = False
                End If

            End If
        End If
        If WorkSENDED.Substring(0, 1).Equals("5") = True Then
            ButUpFile.Enabled = True
        End If

    End Sub

    ''' <summary>
    ''' Enables or disables the three data-entry boxes together and colours them: white when
    ''' editing, silver when locked.
    ''' </summary>
    Sub SetInsEnabled(ByVal EnabledTF As Boolean, ByVal SColor As System.Drawing.Color)
        EdtYYYMM.Enabled = EnabledTF
        EdtYYYMM.BackColor = SColor
        EdtMONEY.Enabled = EnabledTF
        EdtMONEY.BackColor = SColor
        EdtTICKET.Enabled = EnabledTF
        EdtTICKET.BackColor = SColor

    End Sub

    Sub SetInsclear()
        EdtYYYMM.Text = ""
        EdtMONEY.Text = ""
        EdtTICKET.Text = ""
        edtCHECKUPFILE.Text = ""
    End Sub
    ''' <summary>
    ''' Format handler for the 估驗金額 binding. For example, 1234567 from the table is shown as
    ''' "1,234,567". When the value cannot be converted, a message is shown and the value is left as
    ''' it was.
    ''' </summary>
    Private Sub Decimal2Currency(ByVal sender As Object, ByVal cevent As ConvertEventArgs)
        Try
            '將存入資料庫數字轉為千分位顯示
            cevent.Value = CDec(cevent.Value).ToString("#,0", System.Globalization.CultureInfo.InvariantCulture)
        Catch ex As Exception
            MessageBox.Show("輸入非數字或全形數字,請重新輸入正確數字!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Parse handler, the reverse of Decimal2Currency. NumberStyles.Currency accepts group
    ''' separators, so "1,234,567" becomes 1234567. Passing Nothing as the provider uses the current
    ''' culture's separators.
    ''' </summary>
    Private Sub Currency2Decimal(ByVal sender As Object, ByVal cevent As ConvertEventArgs)

        Try
            '因資料庫欄位型態為decimal，故需將千分位轉換回數字
            cevent.Value = Decimal.Parse(cevent.Value.ToString, System.Globalization.NumberStyles.Currency, Nothing)
        Catch ex As Exception
            MessageBox.Show("輸入非數字或全形數字,請重新輸入正確數字!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' Binds each box to a column of the current MyDataView, so moving the grid's current row
    ''' refills the boxes. Only the money box gets Format and Parse handlers. Calling this twice
    ''' without RemoveDataBindings would bind the same Text property twice.
    ''' </summary>
    Sub SetDataBindings()
        EdtYYYMM.DataBindings.Add("Text", MyDataView, "估驗日期")
        Dim b As System.Windows.Forms.Binding = New Binding("Text", MyDataView, "估驗金額")
        AddHandler b.Format, AddressOf Decimal2Currency
        AddHandler b.Parse, AddressOf Currency2Decimal
        EdtMONEY.DataBindings.Add(b)
        EdtTICKET.DataBindings.Add("Text", MyDataView, "統一發票號碼")

        EdtCASENO.DataBindings.Add("Text", MyDataView, "案件編號")
        EdtSEQ.DataBindings.Add("Text", MyDataView, "估驗序號")
        EdtSENDED.DataBindings.Add("Text", MyDataView, "送件狀態")
        edtCLSYY.DataBindings.Add("Text", MyDataView, "淨值申報年度")
        edtCHECKUPFILE.DataBindings.Add("Text", MyDataView, "發票上傳狀態")
        FirstSetDataBindings = True
    End Sub

    ''' <summary>
    ''' iRow is used as a row index into MyDataView.Table.Rows, not into the view.
    ''' </summary>
    Sub Call_TxtToTableRows(ByVal iRow As Integer)
        MyDataView.Table.Rows(iRow).Item("估驗日期") = EdtYYYMM.Text
        MyDataView.Table.Rows(iRow).Item("估驗金額") = EdtMONEY.Text
        MyDataView.Table.Rows(iRow).Item("統一發票號碼") = EdtTICKET.Text

        MyDataView.Table.Rows(iRow).Item("案件編號") = EdtCASENO.Text
        MyDataView.Table.Rows(iRow).Item("估驗序號") = EdtSEQ.Text
        MyDataView.Table.Rows(iRow).Item("送件狀態") = EdtSENDED.Text

        MyDataView.Table.Rows(iRow).Item("淨值申報年度") = edtCLSYY.Text
        MyDataView.Table.Rows(iRow).Item("發票上傳狀態") = edtCHECKUPFILE.Text
    End Sub
    ''' <summary>
    ''' Completes the row from Call_ClearInsToDataView with the entered date, invoice number and
    ''' money. An empty money box is stored as "0". The sequence and state columns are reset to the
    ''' same values the blank row was given.
    ''' </summary>
    Sub Call_InsToDataView()
        drv.Item("估驗日期") = EdtYYYMM.Text
        drv.Item("統一發票號碼") = EdtTICKET.Text

        drv.Item("案件編號") = WorkCASENO
        drv.Item("估驗序號") = "99999"
        drv.Item("送件狀態") = "0"
        If EdtMONEY.Text.Equals("") = True Then
            drv.Item("估驗金額") = "0"
        Else
            drv.Item("估驗金額") = EdtMONEY.Text
        End If
        drv.Item("淨值申報年度") = ""
        drv.Item("發票上傳狀態") = ""
        drv.EndEdit()
    End Sub


    Sub RemoveDataBindings()
        ' Mono leaves a removed binding on its box's events: a box leaving focus would write into the old
        ' view's row and refill every box from it. Suspending the old view's manager stops those bindings.
        EdtYYYMM.DataBindings.Item("Text").BindingManagerBase.SuspendBinding()
        EdtYYYMM.DataBindings.Remove(EdtYYYMM.DataBindings.Item("Text"))
        EdtMONEY.DataBindings.Remove(EdtMONEY.DataBindings.Item("Text"))
        EdtTICKET.DataBindings.Remove(EdtTICKET.DataBindings.Item("Text"))
        EdtCASENO.DataBindings.Remove(EdtCASENO.DataBindings.Item("Text"))
        EdtSEQ.DataBindings.Remove(EdtSEQ.DataBindings.Item("Text"))
        EdtSENDED.DataBindings.Remove(EdtSENDED.DataBindings.Item("Text"))
        edtCLSYY.DataBindings.Remove(edtCLSYY.DataBindings.Item("Text"))
        edtCHECKUPFILE.DataBindings.Remove(edtCHECKUPFILE.DataBindings.Item("Text"))
    End Sub
    ''' <summary>
    ''' Adds the blank row that the insert edits. EndEdit commits it to the table, and AcceptChanges
    ''' marks it Unchanged rather than Added. EdtMONEY is set to "0" because SetInsclear has just
    ''' emptied it.
    ''' </summary>
    Sub Call_ClearInsToDataView()
        drv = MyDataView.AddNew
        drv.Item("估驗日期") = ""
        drv.Item("統一發票號碼") = ""
        drv.Item("案件編號") = WorkCASENO
        drv.Item("估驗序號") = "99999"
        drv.Item("送件狀態") = "0"
        drv.Item("估驗金額") = "0"
        EdtMONEY.Text = "0"
        drv.Item("淨值申報年度") = ""
        drv.Item("發票上傳狀態") = ""
        drv.EndEdit()
        MyDataView.Table.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Returns an empty string when the entry is valid, or else the message for the first failing
    ''' check, with focus moved to the box at fault. The checks run in a fixed order: date format,
    ''' the date limit, an empty date, an empty invoice, invoice characters, date length, then
    ''' duplicates.
    ''' </summary>
    Public Function CheckDate() As String
        Dim Msg As String = ""

        If Msg.Equals("") = True Then
            If Not EdtYYYMM.Text.Equals("") Then
                '日期檢查
                If Not IsNumeric(EdtYYYMM.Text) Then   '檢查輸入是否為數字
                    Msg = "估驗日期  : 輸入非數字資料"
                    EdtYYYMM.Focus()
                ElseIf Not cWorkLib.CheckInputCharType(EdtYYYMM.Text) Then '檢查輸入狀態
                    Msg = "估驗日期 : 輸入非數字資料含有全形數字資料"
                    EdtYYYMM.Focus()
                Else
                    ' A numeric entry such as 11301 is formatted as "113/01" before it is passed
                    ' to IsDate.
                    Dim myDateTime As String = Format(CInt(EdtYYYMM.Text), "000/00")
                    If Not IsDate(myDateTime) Then
                        Msg = "估驗日期  : 輸入非日期資料"
                        EdtYYYMM.Focus()
                    End If
                End If
                '估驗日期不得大於本次申報期間之迄
                Dim todayDate As DateTime = DateTime.Now
                Dim ENDYYYMM As String
                ENDYYYMM = CStr(CInt(todayDate.Year.ToString) - 1911) + "06"
                If EdtYYYMM.Text > ENDYYYMM Then
                    Msg = "估驗日期  : 非此次申報資料"
                    EdtYYYMM.Focus()
                End If
            End If
        End If
        If Msg.Equals("") = True Then
            If EdtYYYMM.Text.Equals("") Then    '估驗日期不可空白
                Msg = "估驗日期  : 此欄位不可為空白"
                EdtYYYMM.Focus()
            End If
        End If
        If Msg.Equals("") = True Then   '檢查統一發票號碼是否空白
            If EdtTICKET.Text.Equals("") Then
                Msg = "統一發票號碼  : 此欄位不可為空白"
                EdtTICKET.Focus()
            End If
        End If
        If Msg.Equals("") = True Then   '檢查統一發票號碼輸入狀態
            If Not cWorkLib.CheckInputCharType(EdtTICKET.Text) Then '檢查輸入狀態
                Msg = "統一發票號碼 : 輸入非數字資料含有全形數字資料"
                EdtTICKET.Focus()
            End If
        End If
        If Msg.Equals("") = True Then   '檢查輸入日期是否符合YYYMM
            ' Only the minimum length is checked here: "1130" fails, while a six-digit entry
            ' passes this test.
            If EdtYYYMM.Text.Length < 5 Then
                Msg = "估驗日期  : 您輸入的日期必須要符合YYYMM,例:10601"
                EdtYYYMM.Focus()
            End If
        End If
        If Msg.Equals("") = True Then   '檢查估驗日期是否已存在
            ' CheckYYYMM runs after Save has already written the edited row into the table, so
            ' that row counts once toward the duplicate test.
            If CheckYYYMM() = False Then
                Msg = "估驗日期(" + EdtYYYMM.Text + ")已存在,請勿重複輸入"
                EdtYYYMM.Focus()
            End If
        End If

        Return Msg
    End Function
    ''' <summary>
    ''' Totals 估驗金額 over every row of the underlying table, turning each string into a Double by
    ''' implicit conversion. For example, "1000" and "2500" give 3500. A non-numeric value throws a
    ''' conversion exception. The total is sent as the case sum in SetUpdCLSWORK_T.
    ''' </summary>
    Public Function SunMONEY() As Double
        Dim dtotal As Double = 0
        For Each cRow As DataRow In MyDataView.Table.Rows
            dtotal += cRow("估驗金額").ToString
        Next
        Return dtotal
    End Function
    Private Sub frmworklist_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EdtCASENO.Text = WorkCASENO
        ' Splits long names over two labels. A 30-character name puts its first 26 characters on
        ' Label15 and the last 4 on Label14.
        If WORKNAME.Length > 26 Then
            Label15.Text = WORKNAME.Substring(0, 26)
            Label14.Text = WORKNAME.Substring(26, WORKNAME.Length - 26)
        Else
            Label15.Text = WORKNAME
            Label14.Text = " "
        End If
        Label6.Text = money_a
        Label7.Text = money_b
        Label8.Text = money_c
        ' Computed as (A + s_MON_HIST_ALL) - B - C, with the strings converted implicitly. For
        ' example, A=1000, history=200, B=100 and C=50 give 1050, which the last line of Load
        ' shows as "1,050".
        Label9.Text = (CDbl(money_a) + CDbl(s_MON_HIST_ALL)) - money_b - money_c   '估驗使用=契約金額(A) - 非屬營造業營業範圍之承攬金額（B）  - 轉交金額（C）

        Me.Text = "營造業承攬工程估驗紀錄畫面" + "  營造廠名稱: " + CLSUNI_NAME
        ' DataStatus still holds its default (Delete) here, so the query takes the rebind branch.
        ' It skips RemoveDataBindings because FirstSetDataBindings is still False.
        GetQueryDataToDataGridView()
        DataStatus = DataType.Query 'value = 5
        SetButton()

        Label9.Text = CDec(Label9.Text).ToString("#,0", System.Globalization.CultureInfo.InvariantCulture)
    End Sub

    ''' <summary>
    ''' Loads the case's rows. sstatus and smsg are read back after the service call, and only "Y"
    ''' counts as success. After a success the data file is processed by CallZipText, then the grid
    ''' is filled and the new view is returned. An empty result clears the boxes and leaves the
    ''' bindings untouched. Any exception is shown together with the last smsg.
    ''' </summary>
    Sub GetQueryDataToDataGridView()
        Try
            sDataFileName = cWorkLib.GetDataFileName(WorkCASENO)
            cWorkLib.SetJsonDataParam2("getClsWorkList_T_Q", sDataFileName, WorkCASENO, sstatus, smsg)
            If sstatus = "Y" Then
                cWorkLib.CallZipText(sDataFileName)
                MyDataView = cQueryCLSWORKLIST_T.CallWebServices_CLSWORKLIST_T(DataGridView1, sDataFileName)
                If MyDataView.Count <> 0 Then
                    ' The Query branch binds without removing, so it relies on no bindings being
                    ' present yet.
                    If DataStatus = DataType.Query Then
                        SetDataBindings()
                    Else
                        If FirstSetDataBindings = True Then
                            RemoveDataBindings()
                        End If
                        SetDataBindings()
                    End If

                Else
                    SetInsclear()
                End If
            Else
                MessageBox.Show("錯誤訊息 : " + smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " + smsg + " " + ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' The blank row is added first. NowRowC records the row that was current before the grid jumps
    ''' to the last row, which is the new one. The grid is disabled until Save or Clear, which keeps
    ''' CurrentRow fixed for Save.
    ''' </summary>
    Private Sub BtnIns_Click(sender As Object, e As EventArgs) Handles BtnIns.Click
        '送件狀態0（存檔中）時可新增
        If WorkSENDED.Substring(0, 1).Equals("0") = True Then
            DataStatus = DataType.Insert 'value = 2
            SetInsEnabled(True, Color.White)
            SetInsclear()
            Call_ClearInsToDataView()
            DataGridView1.AllowUserToAddRows = True
            If DataGridView1.Rows.Count <> 0 Then
                NowRowC = DataGridView1.CurrentRow.Index
                DataGridView1.AllowUserToAddRows = False
                Try
                    ' Selection errors are ignored, so a grid that cannot select its last row
                    ' still enters insert mode.
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
                    DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0)
                Catch ex As Exception

                End Try
            End If
            DataGridView1.Enabled = False
            SetButton()
            EdtYYYMM.Focus()
            Label17.Text = ""
        Else
            MessageBox.Show("此案件狀態為:" + WorkSENDED + ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If


    End Sub

    Private Sub BtnUpdata_Click(sender As Object, e As EventArgs) Handles BtnUpdata.Click
        '送件狀態0（存檔中）時可修改
        If WorkSENDED.Substring(0, 1).Equals("0") = True Then
            Dim sSENDED As String
            ' Reads the table row at the grid's row index, which assumes the grid rows are in
            ' table order. The row's own state must also start with "0".
            sSENDED = MyDataView.Table.Rows(DataGridView1.CurrentRow.Index).Item("送件狀態")
            If sSENDED.Substring(0, 1).Equals("0") = True Then
                DataStatus = DataType.Updata 'value = 1
                SetInsEnabled(True, Color.White)
                EdtYYYMM.Focus()
                SetButton()
                NowRowC = DataGridView1.CurrentRow.Index
                DataGridView1.Enabled = False
            Else
                MessageBox.Show("此筆狀態為 :" + sSENDED + ",無法修改!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Else
            MessageBox.Show("此案件狀態為:" + WorkSENDED + ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If

    End Sub

    Private Sub ButDelete_Click(sender As Object, e As EventArgs) Handles ButDelete.Click
        Dim sSENDED As String
        Dim sDataSaveMsg As String
        If WorkSENDED.Substring(0, 1).Equals("0") = True Then
            '送件狀態0（存檔中）才可刪除
            sSENDED = MyDataView.Table.Rows(DataGridView1.CurrentRow.Index).Item("送件狀態")

            If sSENDED.Substring(0, 1).Equals("0") = True Then
                ' Only Yes sends anything. Both answers end by setting the Delete state and
                ' refreshing the buttons.
                Select Case MessageBox.Show("請注意，資料刪除後將無法復原!" & ControlChars.CrLf _
                                            & "確定要刪除本筆資料嗎？", "刪除資料", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                    Case Windows.Forms.DialogResult.Yes        '若是則執行
                        DataGridView1.AllowUserToDeleteRows = True
                        ' Deletes by view index, using the grid's current row.
                        MyDataView.Delete(DataGridView1.CurrentRow.Index)
                        DataGridView1.AllowUserToAddRows = False
                        DataGridView1.AllowUserToDeleteRows = False
                        DataStatusName = "Del"
                        Dim iVar As Integer = 0
                        Try
                            ' The current row index after the delete, or 0 when the grid is empty,
                            ' is the row index handed to the JSON builder. A missing current row
                            ' leaves 0.
                            iVar = DataGridView1.CurrentRow.Index
                            If DataGridView1.RowCount = 0 Then
                                iVar = 0
                            Else
                                iVar = DataGridView1.CurrentRow.Index
                            End If
                        Catch ex As Exception

                        End Try

                        sDataFileName = cWorkLib.GetDataFileName(WorkCASENO)
                        cWorkLib.setCLSWORKLIST_T_JsonAndToZip(MyDataView, iVar, sDataFileName, WorkUSERID_Name)
                        cWorkLib.SetJsonDataParam2("getClsWorkList_T_IUD", sDataFileName, WorkCASENO, sstatus, smsg)
                        If sstatus.Equals("Y") = True Then
                            ' The total is sent whether or not this second call succeeds. A
                            ' failure only shows smsg, and the grid is still reloaded.
                            sDataSaveMsg = cWorkLib.SetJsonDataParam4("SetUpdCLSWORK_T", SunMONEY, WorkCASENO, WorkSEQNO, WorkUSERID, sstatus, smsg) '更新CLSWORK_T
                            If sstatus.Equals("Y") = True Then

                            Else
                                MessageBox.Show("錯誤訊息 : " + smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            End If
                            DataStatus = DataType.Delete 'value = 0
                            cQueryCLSWORKLIST_T.ClearDataGrid(DataGridView1)
                            GetQueryDataToDataGridView()
                        Else
                            MessageBox.Show("錯誤訊息 : " + smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Case Windows.Forms.DialogResult.No   '若否則執行
                End Select
                DataStatus = DataType.Delete 'value = 0
                SetButton()
            Else
                MessageBox.Show("此筆狀態為 :" + sSENDED + ",無法刪除!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Else
            MessageBox.Show("此案件狀態為:" + WorkSENDED + ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
    End Sub

    Private Sub ButClear_Click(sender As Object, e As EventArgs) Handles ButClear.Click

        ' In insert mode the unsaved blank row is not removed here. Clearing the grid and
        ' reloading from the service replaces the whole view, which discards it.
        If DataStatus = DataType.Insert Then    'value = 2
            DataGridView1.AllowUserToDeleteRows = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
            Dim iVar As Integer = 0

            Try
                iVar = DataGridView1.CurrentRow.Index
            Catch ex As Exception

            End Try

        End If
        DataStatus = DataType.Clear 'value = 3
        SetInsEnabled(False, Color.Silver)
        cQueryCLSWORKLIST_T.ClearDataGrid(DataGridView1)
        GetQueryDataToDataGridView()
        ' NowRowC may be out of range after the reload, for example when rows were removed on the
        ' service side, so selection errors are ignored.
        Try
            DataGridView1.Rows(NowRowC).Selected = True
            DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(0)
        Catch ex As Exception

        End Try
        DataGridView1.Enabled = True
        SetButton()
        Label17.Text = ""
    End Sub

    ''' <summary>
    ''' Copies the boxes into the table before validation. When CheckDate fails, the edited values
    ''' stay in the table and DataStatus is unchanged, so the user can correct them and save again.
    ''' In the Clear, Query, Save and Delete states nothing is copied, and the current data is
    ''' validated and sent as it is.
    ''' </summary>
    Private Sub ButSave_Click(sender As Object, e As EventArgs) Handles ButSave.Click
        Dim re1 As DialogResult = MessageBox.Show("是否已完成輸入?", "資料輸入", MessageBoxButtons.YesNo)
        If re1 = Windows.Forms.DialogResult.Yes Then
            Dim sCkSTATUS As String = ""
            Dim sDataSaveMsg As String
            If DataStatus = DataType.Insert Then    'value = 2
                Call_InsToDataView()
                MyDataView.Table.AcceptChanges()
            ElseIf DataStatus = DataType.Updata Then 'value = 1
                MyDataView.Table.AcceptChanges()
                ' kx ends at the table index of the first row whose 案件編號 and 估驗序號 match the boxes.
                ' Rows in the Deleted state still advance it, so it remains a table index. When
                ' nothing matches, kx equals the row count.
                Dim kx As Integer = 0
                For Each cRow As DataRow In MyDataView.Table.Rows
                    If cRow.RowState = DataRowState.Deleted Then
                        kx = kx + 1
                        Continue For
                    End If
                    If cRow.Item("案件編號").ToString = EdtCASENO.Text And cRow.Item("估驗序號").ToString = EdtSEQ.Text Then
                        Exit For
                    End If
                    kx = kx + 1
                Next
                Call_TxtToTableRows(kx)
            End If
            '檢查資料
            sCkSTATUS = CheckDate()
            If sCkSTATUS.Equals("") = True Then
                '寫入TABLE
                If DataStatus = DataType.Insert Then    'value = 2
                    DataStatusName = "Ins"
                ElseIf DataStatus = DataType.Updata Then 'value = 1
                    DataStatusName = "Upd"
                End If
                sDataFileName = cWorkLib.GetDataFileName(WorkCASENO)
                ' The row index sent is the grid's current row: the new last row for an insert,
                ' and the row chosen for an update.
                cWorkLib.setCLSWORKLIST_T_JsonAndToZip(MyDataView, DataGridView1.CurrentRow.Index, sDataFileName, WorkUSERID_Name)
                cWorkLib.SetJsonDataParam2("getClsWorkList_T_IUD", sDataFileName, WorkCASENO, sstatus, smsg)
                If sstatus.Equals("Y") = True Then
                    sDataSaveMsg = cWorkLib.SetJsonDataParam4("SetUpdCLSWORK_T", SunMONEY, WorkCASENO, WorkSEQNO, WorkUSERID, sstatus, smsg) '更新CLSWORK_T
                    If sstatus.Equals("Y") = True Then
                    Else
                        MessageBox.Show("錯誤訊息 : " + smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                    DataStatus = DataType.Save 'value = 4
                    SetInsEnabled(False, Color.Silver)
                    SetButton()
                    DataGridView1.Enabled = True
                    DataGridView1.Refresh()
                    cQueryCLSWORKLIST_T.ClearDataGrid(DataGridView1)
                    GetQueryDataToDataGridView()
                    Try
                        DataGridView1.Rows(NowRowC).Selected = True
                        DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(0)
                    Catch ex As Exception

                    End Try

                    MessageBox.Show("已儲存成功!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("錯誤訊息 : " + smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("儲存時發生問題: " + sCkSTATUS, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If

    End Sub
    ''' <summary>
    ''' Returns False when two or more table rows carry the entered date, and also when any
    ''' exception occurs. The count includes the row being saved, so a single other row with the
    ''' same date is enough. For example, an existing 11301 plus a new 11301 gives a count of 2, so
    ''' the result is False.
    ''' </summary>
    Function CheckYYYMM() As Boolean
        Try
            Dim iCount = 0
            For Each cRow As DataRow In MyDataView.Table.Rows
                If cRow.Item("估驗日期").ToString = EdtYYYMM.Text Then
                    iCount = iCount + 1
                End If
            Next
            If iCount >= 2 Then
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            CheckYYYMM = False
            MessageBox.Show("檢核明細資料發生: " + ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Uploads the chosen file under the name case number, "_", then invoice number, and treats an
    ''' empty return as success. edtCHECKUPFILE is bound to 發票上傳狀態, so "OK" or empty ends up in the
    ''' row. The save handler is then called so the status goes through the same prompt, validation
    ''' and send path.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles ButUpFile.Click
        Dim sMsg As String
        Dim sFileName As String

        Try
            If (OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK) Then
                sFileName = WorkCASENO + "_" + EdtTICKET.Text

                sMsg = cWorkLib.setUploadFile_nodejs(OpenFileDialog1.FileName, sFileName, "前端發票", "TICKET")

                If sMsg.Equals("") Then
                    edtCHECKUPFILE.Text = "OK"
                    MessageBox.Show("發票檔案上傳成功", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    edtCHECKUPFILE.Text = ""
                    MessageBox.Show("發票檔案上傳失敗 : " + sMsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                ButSave_Click(Nothing, Nothing)
            End If
        Catch ex As Exception
            MessageBox.Show("檔案上傳發生錯誤 : " + ex.Message, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub DataGridView1_SelectionChanged(sender As Object, e As EventArgs) Handles DataGridView1.SelectionChanged
    End Sub

    ''' <summary>
    ''' The count comes back as a string and is compared with 1 by implicit numeric conversion. Any
    ''' count of 1 or more shows the uploaded label; otherwise the label is hidden.
    ''' </summary>
    Sub CheckFileYN()
        '檢查圖片檔案是否有上傳 
        Dim XFILENAME As String = ""
        Dim COUNTFILE As String = ""

        XFILENAME = WorkCASENO + "_" + EdtTICKET.Text

        COUNTFILE = cWorkLib.SetJsonDataParam1Result("getBDMLISTCount", XFILENAME, sstatus, smsg)

        If COUNTFILE >= 1 Then
            Label17.Text = "發票已上傳"
            Label17.Visible = True
        Else
            Label17.Visible = False

        End If
    End Sub

    Private Sub frmworklist_Shown(sender As Object, e As EventArgs) Handles Me.Shown

    End Sub

    Private Sub EdtYYYMM_LostFocus(sender As Object, e As EventArgs) Handles EdtYYYMM.LostFocus
        Dim ENDYYYMM As String
        Dim todayDate As DateTime = DateTime.Now
        ' On leaving the field, months after ROC year plus "06" are cleared, as CheckDate refuses
        ' them. For example, 2024 gives "11306".
        ENDYYYMM = CStr(CInt(todayDate.Year.ToString) - 1911) + "06"
        ' Equal-length YYYMM strings order like numbers, so "11312" is cleared when the limit is
        ' "11306".
        If EdtYYYMM.Text > ENDYYYMM Then
            MessageBox.Show("估驗日期  :" + EdtYYYMM.Text + " 非此次申報發票資料", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            EdtYYYMM.Text = ""
            EdtYYYMM.Focus()
        End If
    End Sub

End Class
