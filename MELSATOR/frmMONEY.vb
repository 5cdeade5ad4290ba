''' <summary>
''' Maintains the list of budget increase and decrease entries for one case (WorkCASENO). Rows are
''' loaded into MyDataView by requesting a data file through cWorkLib and reading it with
''' cQueryCLSMON_HIST. Add, edit and delete go through DataStatus, which SetButton reads to decide
''' which buttons are live. Each save or delete writes the view to a data file, sends it with the
''' IUD request, posts the net total from SunMONEY, then reloads the grid. The caller must set
''' WorkCASENO, WorkSENDED and AUTHORITY before Load, because SetButton calls Equals and Substring
''' on them.
''' </summary>
Public Class frmMONEY
    Dim APP_NAME As String = "營造業承攬工程申報系統"
    Dim SystemPath As String = Application.StartupPath

    Private cQueryWork As New GarbeVia.QueryWork
    Private cQueryCLSMON_HIST As New GarbeVia.QueryCLSMON_HIST
    Private cWorkLib As New PelraRa.publicLib
    Dim sDataFileName As String
    Dim sstatus As String
    Dim smsg As String
    ''' <summary>
    ''' Grid row index remembered when an add or edit starts, so ButClear and ButSave can reselect
    ''' that row after the grid is rebuilt.
    ''' </summary>
    Dim NowRowC As Integer
    ''' <summary>
    ''' Holds the row created by AddNew in Call_ClearInsToDataView; Call_InsToDataView later fills
    ''' that same row, so the two must run in that order.
    ''' </summary>
    Dim drv As System.Data.DataRowView
    ''' <summary>
    ''' Set once SetDataBindings has run, so RemoveDataBindings is only called when there are
    ''' bindings to remove.
    ''' </summary>
    Dim FirstSetDataBindings As Boolean = False
    ''' <summary>
    ''' Replaced by a new view on every GetQueryDataToDataGridView call; bindings made against the
    ''' old view must be removed and rebuilt.
    ''' </summary>
    Dim MyDataView As System.Data.DataView
    Property WorkSEQNO As String
    Property WorkUSERID As String
    Property WorkUSERID_Name As String
    Property WorkCLSUNI As String
    Property CLSUNI_NAME As String
    Property WorkCASENO As String
    Property WORKNAME As String
    Property WorkSENDED As String
    Property money_a As String
    Property money_b As String
    Property money_c As String
    Property money_d As String
    Property AUTHORITY As String
    Dim DataStatusName As String
    ''' <summary>
    ''' Until Load sets Query this holds 0, which is Delete.
    ''' </summary>
    Dim DataStatus As DataType

    Private Enum DataType As Integer
        Delete = 0
        Updata = 1
        Insert = 2
        Clear = 3
        Save = 4
        Query = 5
    End Enum

    ''' <summary>
    ''' A viewer (AUTHORITY "0") or a case whose WorkSENDED does not start with "0" gets every edit
    ''' button disabled. Otherwise the enabled buttons follow DataStatus. Update and Delete need at
    ''' least one grid row.
    ''' </summary>
    Sub SetButton()
        'a單位權限為0檢視者 狀態非0待上傳以前都不能修改
        If AUTHORITY.Equals("0") Or Not WorkSENDED.Substring(0, 1).Equals("0") Then
            BtnIns.Enabled = False
            BtnUpdata.Enabled = False
            ButDelete.Enabled = False
            ButClear.Enabled = False
            ButSave.Enabled = False
        Else
            If DataStatus = DataType.Insert Then
                BtnIns.Enabled = False
                BtnUpdata.Enabled = False
                ButDelete.Enabled = False
                ButClear.Enabled = True
                ButSave.Enabled = True
            ElseIf DataStatus = DataType.Updata Then
                BtnIns.Enabled = False
                BtnUpdata.Enabled = False
                ButDelete.Enabled = False
                ButClear.Enabled = True
                ButSave.Enabled = True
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
            ElseIf DataStatus = DataType.Save Then
                BtnIns.Enabled = True
                If DataGridView1.Rows.Count <> 0 Then
                    BtnUpdata.Enabled = True
                Else
                    BtnUpdata.Enabled = False
                End If
                ButDelete.Enabled = True
                ButClear.Enabled = False
                ButSave.Enabled = False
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
    End Sub

    ''' <summary>
    ''' Enables or disables the two editable inputs and colours them, white for editing and silver
    ''' for read-only.
    ''' </summary>
    Sub SetInsEnabled(EnabledTF As Boolean, SColor As System.Drawing.Color)
        CombMONEYTYPE.Enabled = EnabledTF
        CombMONEYTYPE.BackColor = SColor
        EdtMONEY.Enabled = EnabledTF
        EdtMONEY.BackColor = SColor
    End Sub

    ''' <summary>
    ''' Resets the editor to the first list entry with a zero amount. GetQueryDataToDataGridView
    ''' also uses this when a query returns no rows.
    ''' </summary>
    Sub SetInsclear()
        CombMONEYTYPE.SelectedIndex = 0
        EdtMONEY.Text = "0"
    End Sub

    ''' <summary>
    ''' Format handler for the amount binding. It renders the decimal value with thousands
    ''' separators, so 1234567 shows as "1,234,567". If the value does not convert, it stays as it
    ''' was and a warning is shown.
    ''' </summary>
    Private Sub Decimal2Currency(ByVal sender As Object, _
                             ByVal cevent As System.Windows.Forms.ConvertEventArgs)
        Try
            cevent.Value = CDec(cevent.Value).ToString("#,0",
                System.Globalization.CultureInfo.InvariantCulture)
        Catch ex As Exception
            MessageBox.Show("輸入非數字或全形數字,請重新輸入正確數字!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub

    ''' <summary>
    ''' Parse handler that reverses Decimal2Currency. NumberStyles.Currency accepts the separators,
    ''' so "1,234,567" goes back to 1234567. With a null provider the current culture's symbols
    ''' apply.
    ''' </summary>
    Private Sub Currency2Decimal(ByVal sender As Object, _
                             ByVal cevent As System.Windows.Forms.ConvertEventArgs)
        Try
            ' Currency(with commas) -->Decimal
            cevent.Value = Decimal.Parse(cevent.Value.ToString(),
               System.Globalization.NumberStyles.Currency, Nothing)
        Catch ex As Exception
            MessageBox.Show("輸入非數字或全形數字,請重新輸入正確數字!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Binds the editor controls to the current MyDataView row. A control cannot bind "Text" twice,
    ''' so RemoveDataBindings must run first if bindings already exist.
    ''' </summary>
    Public Sub SetDataBindings()
        CombMONEYTYPE.DataBindings.Add("Text", MyDataView, "增減情形")
        CombMONEYTYPEc.DataBindings.Add("Text", MyDataView, "增減情形")
        ' CombMONEYTYPEc carries the bound text. Its leading digit becomes the selected index of
        ' CombMONEYTYPE, so "0-追加" selects entry 0. The list order must therefore match those
        ' digit prefixes.
        If CombMONEYTYPEc.Text.Equals("") Then
            CombMONEYTYPE.SelectedIndex = 0
        Else
            CombMONEYTYPE.SelectedIndex = CInt(CombMONEYTYPEc.Text.Substring(0, 1))
        End If

        ' Amounts pass through the Format and Parse handlers so the textbox shows grouped digits
        ' while the column keeps a plain number.
        Dim aBinding As New Binding("Text", MyDataView, "增減金額")
        AddHandler aBinding.Format, AddressOf Decimal2Currency
        AddHandler aBinding.Parse, AddressOf Currency2Decimal
        EdtMONEY.DataBindings.Add(aBinding)
        EdtCASENO.DataBindings.Add("Text", MyDataView, "案件編號")
        EdtSEQ.DataBindings.Add("Text", MyDataView, "序號")
        FirstSetDataBindings = True
    End Sub
    ''' <summary>
    ''' iRow is an index into Table.Rows, not into the view.
    ''' </summary>
    Sub Call_TxtToTableRows(iRow As Integer)
        MyDataView.Table.Rows(iRow)("增減情形") = CombMONEYTYPE.Text
        MyDataView.Table.Rows(iRow)("增減金額") = EdtMONEY.Text
        MyDataView.Table.Rows(iRow)("案件編號") = EdtCASENO.Text
        MyDataView.Table.Rows(iRow)("序號") = EdtSEQ.Text
    End Sub
    ''' <summary>
    ''' Fills the placeholder row from AddNew with the editor values. "99999" is written as its 序號,
    ''' and an empty amount is stored as "0".
    ''' </summary>
    Sub Call_InsToDataView()
        drv("增減情形") = CombMONEYTYPE.Text
        drv("案件編號") = WorkCASENO
        drv("序號") = "99999"
        If EdtMONEY.Text.Equals("") Then
            drv("增減金額") = "0"
        Else
            drv("增減金額") = EdtMONEY.Text
        End If
        drv.EndEdit()
    End Sub
    ''' <summary>
    ''' Each binding is looked up by its bound property name "Text"; the same five controls bound in
    ''' SetDataBindings are unbound here.
    ''' </summary>
    Public Sub RemoveDataBindings()
        CombMONEYTYPE.DataBindings.Remove(CombMONEYTYPE.DataBindings.Item("Text"))
        CombMONEYTYPEc.DataBindings.Remove(CombMONEYTYPEc.DataBindings.Item("Text"))
        EdtMONEY.DataBindings.Remove(EdtMONEY.DataBindings.Item("Text"))
        EdtCASENO.DataBindings.Remove(EdtCASENO.DataBindings.Item("Text"))
        EdtSEQ.DataBindings.Remove(EdtSEQ.DataBindings.Item("Text"))

    End Sub
    ''' <summary>
    ''' Appends a default row ("0-追加", amount 0, 序號 "99999") and accepts it at once. This way it
    ''' appears as the grid's last row and is treated as unchanged data rather than a pending
    ''' insert.
    ''' </summary>
    Sub Call_ClearInsToDataView()
        drv = MyDataView.AddNew
        drv("增減情形") = "0-追加"
        drv("案件編號") = WorkCASENO
        drv("序號") = "99999"
        drv("增減金額") = "0"
        drv.EndEdit()
        MyDataView.Table.AcceptChanges()
    End Sub

    Function CheckDate() As String
        Return ""
    End Function
    ''' <summary>
    ''' Net amount across all table rows: an entry whose type starts with "0" adds its amount, any
    ''' other type subtracts. Example: 0-type 5000 and another type 1200 give 3800. This total is
    ''' what the save and delete paths post.
    ''' </summary>
    Function SunMONEY() As Double
        Dim myMoney As Double = 0
        For Each row As System.Data.DataRow In MyDataView.Table.Rows
            If row("增減情形").ToString.Substring(0, 1).Equals("0") Then
                myMoney = myMoney + CDbl(row("增減金額").ToString)
            Else
                myMoney = myMoney - CDbl(row("增減金額").ToString)
            End If
        Next
        Return myMoney
    End Function
    ''' <summary>
    ''' The grid must be filled before SetButton runs, since the Query state enables Update and
    ''' Delete only when rows exist.
    ''' </summary>
    Private Sub frmMONEY_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EdtCASENO.Text = WorkCASENO
        Me.Text = "營造業承攬工程預算金額增減畫面" & "  營造廠名稱: " & CLSUNI_NAME
        GetQueryDataToDataGridView()
        DataStatus = DataType.Query
        SetButton()
        CombMONEYTYPE.Focus()
    End Sub
    ''' <summary>
    ''' Reloads the case's rows. It gets a file name for the case, sends the query request, and
    ''' continues only when sstatus is "Y". The returned file is unzipped and turned into a new view
    ''' bound to DataGridView1.
    ''' </summary>
    Public Sub GetQueryDataToDataGridView()
        Try
            sDataFileName = cWorkLib.GetDataFileName(WorkCASENO)
            cWorkLib.SetJsonDataParam2("getClsmon_Hist_Q", sDataFileName, WorkCASENO, sstatus, smsg)
            If sstatus = "Y" Then
                cWorkLib.CallZipText(sDataFileName)
                MyDataView = cQueryCLSMON_HIST.CallWebServices_CLSMON_HIST(DataGridView1, sDataFileName)
                ' With no rows, no bindings are made and the editor is simply reset.
                If MyDataView.Count <> 0 Then
                    ' On a reload (any state but Query) the old bindings point at the previous
                    ' view and are removed before rebinding.
                    If DataStatus <> DataType.Query Then
                        If FirstSetDataBindings Then RemoveDataBindings()

                        SetDataBindings()
                    Else
                        SetDataBindings()
                    End If
                Else
                    SetInsclear()
                End If
            End If
            
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " & smsg & " " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End Try
    End Sub
    ''' <summary>
    ''' Starts an insert only while the case status begins with "0". It unlocks the editor and
    ''' appends the placeholder row. The row index is saved for a later cancel, then the new last
    ''' row is selected and the grid is locked until Clear or Save.
    ''' </summary>
    Private Sub BtnIns_Click(sender As Object, e As EventArgs) Handles BtnIns.Click
        If WorkSENDED.Substring(0, 1).Equals("0") Then
            DataStatus = DataType.Insert
            SetInsEnabled(True, System.Drawing.Color.White)
            SetInsclear()
            Call_ClearInsToDataView()
            DataGridView1.AllowUserToAddRows = True
            ' Selecting the last row makes the placeholder current, so the bound editor shows its
            ' defaults. Selection errors are ignored.
            If DataGridView1.Rows.Count <> 0 Then
                NowRowC = DataGridView1.CurrentRow.Index
                DataGridView1.AllowUserToAddRows = False
                Try
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
                    DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0)
                Catch ex As Exception

                End Try

            End If
            ' Locking the grid keeps the current row fixed while the editor holds unsaved values.
            DataGridView1.Enabled = False
            SetButton()
            EdtMONEY.Focus()
        Else
            MessageBox.Show("此案件狀態為:" & WorkSENDED & ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If

    End Sub

    ''' <summary>
    ''' Enters edit mode on the current grid row and remembers its index so it can be reselected
    ''' after the save reloads the grid.
    ''' </summary>
    Private Sub BtnUpdata_Click(sender As Object, e As EventArgs) Handles BtnUpdata.Click
        If WorkSENDED.Substring(0, 1).Equals("0") Then
            DataStatus = DataType.Updata
            SetInsEnabled(True, System.Drawing.Color.White)
            EdtMONEY.Focus()
            SetButton()
            NowRowC = DataGridView1.CurrentRow.Index
            DataGridView1.Enabled = False
        Else
            MessageBox.Show("此案件狀態為:" & WorkSENDED & ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    ''' <summary>
    ''' After a Yes confirmation, removes the current row from the view and sends the whole view
    ''' with the IUD request. It then posts the new SunMONEY total and reloads the grid.
    ''' </summary>
    Private Sub ButDelete_Click(sender As Object, e As EventArgs) Handles ButDelete.Click
        If WorkSENDED.Substring(0, 1).Equals("0") Then
            Dim BoxMsg As MsgBoxResult
            BoxMsg = MessageBox.Show("請注意，資料刪除後將無法復原!" & ControlChars.NewLine & _
                                     "確定要刪除本筆資料嗎？", _
                                      "刪除資料", MessageBoxButtons.YesNo, _
                                      MessageBoxIcon.Question)
            Select Case BoxMsg
                Case MsgBoxResult.Yes
                    DataGridView1.AllowUserToDeleteRows = True
                    ' The grid row index is used directly as the view index.
                    MyDataView.Delete(DataGridView1.CurrentRow.Index)
                    DataGridView1.AllowUserToAddRows = False
                    DataGridView1.AllowUserToDeleteRows = False
                    DataStatusName = "Del"
                    Dim cRow As Integer = 0
                    ' Works out the row that is current after removal, falling back to 0 when the
                    ' grid is empty or has no current row. This index is passed to the file
                    ' writer.
                    Try 'if last row ?
                        cRow = DataGridView1.CurrentRow.Index
                        If DataGridView1.RowCount = 0 Then
                            cRow = 0
                        Else
                            cRow = DataGridView1.CurrentRow.Index
                        End If
                    Catch ex As Exception

                    End Try
                    sDataFileName = cWorkLib.GetDataFileName(WorkCASENO)
                    cWorkLib.setCLSMON_HIST_JsonAndToZip(MyDataView, cRow, sDataFileName, WorkUSERID_Name)
                    cWorkLib.SetJsonDataParam2("getClsmon_Hist_IUD", sDataFileName, WorkCASENO, sstatus, smsg)
                    If sstatus.Equals("Y") Then
                        ' The total is posted only after the IUD request succeeds. Either failure
                        ' shows smsg but still falls through to the reload.
                        Dim result As String = cWorkLib.SetJsonDataParam4("SetUpdCLSWORK_T_MON_HIST_ALL", SunMONEY, WorkCASENO, WorkSEQNO, WorkUSERID, sstatus, smsg)
                        If Not sstatus.Equals("Y") Then
                            MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        End If
                    Else
                        MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If
                    DataStatus = DataType.Delete
                    cQueryCLSMON_HIST.ClearDataGrid(DataGridView1)
                    GetQueryDataToDataGridView()
                Case MsgBoxResult.No
            End Select
            ' The state becomes Delete whether or not the user confirmed, so the button layout is
            ' refreshed in both cases.
            DataStatus = DataType.Delete
            SetButton()
        Else
            MessageBox.Show("此案件狀態為:" & WorkSENDED & ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        End If
    End Sub

    ''' <summary>
    ''' Cancels an add or edit by throwing away local changes. Reloading from the service drops the
    ''' placeholder row and any edited values, then the row saved in NowRowC is reselected if it
    ''' still exists.
    ''' </summary>
    Private Sub ButClear_Click(sender As Object, e As EventArgs) Handles ButClear.Click
        If DataStatus = DataType.Insert Then
            DataGridView1.AllowUserToDeleteRows = True
            DataGridView1.AllowUserToAddRows = False
            DataGridView1.AllowUserToDeleteRows = False
        End If
        DataStatus = DataType.Clear
        SetInsEnabled(False, System.Drawing.Color.Silver)

        cQueryCLSMON_HIST.ClearDataGrid(DataGridView1)
        GetQueryDataToDataGridView()
        Try
            DataGridView1.Rows(NowRowC).Selected = True
            DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(0)
        Catch ex As Exception

        End Try
        DataGridView1.Enabled = True '可以選取資料
        SetButton()
    End Sub

    ''' <summary>
    ''' After confirmation, an insert copies the editor into the placeholder row. An edit locates
    ''' the table row and rewrites it. The view is then sent and the total posted the same way as on
    ''' delete, and the grid is reloaded with NowRowC reselected.
    ''' </summary>
    Private Sub ButSave_Click(sender As Object, e As EventArgs) Handles ButSave.Click
        Dim BoxMsg As DialogResult
        Dim CheckDataRows As Integer
        BoxMsg = MessageBox.Show("是否已完成輸入?", "資料輸入", MessageBoxButtons.YesNo)
        If BoxMsg = DialogResult.Yes Then
            If DataStatus = DataType.Insert Then
                Call_InsToDataView()
                MyDataView.Table.AcceptChanges()
            ElseIf DataStatus = DataType.Updata Then
                MyDataView.Table.AcceptChanges()
                CheckDataRows = 0
                ' Finds the edited row by matching 案件編號 and 序號. The counter also advances over
                ' deleted rows so it stays a Table.Rows index; with 序號 values 1, 2, 3 and 2 being
                ' edited, the result is 1.
                For Each row As System.Data.DataRow In MyDataView.Table.Rows
                    If row.RowState = DataRowState.Deleted Then
                    Else
                        If row("案件編號").ToString = EdtCASENO.Text And row("序號").ToString = EdtSEQ.Text Then
                            Exit For
                        End If
                    End If
                    CheckDataRows += 1
                Next
                Call_TxtToTableRows(CheckDataRows)
            End If
            ' CheckDate returns an empty string as written, so the save branch is always taken.
            Dim result As String = CheckDate()
            If result.Equals("") Then

                If DataStatus = DataType.Insert Then
                    DataStatusName = "Ins"
                ElseIf DataStatus = DataType.Updata Then
                    DataStatusName = "Upd"
                End If
                sDataFileName = cWorkLib.GetDataFileName(WorkCASENO)
                ' The grid's current row is the index handed to the file writer: the placeholder
                ' after an insert, the edited row after an update.
                cWorkLib.setCLSMON_HIST_JsonAndToZip(MyDataView, DataGridView1.CurrentRow.Index, sDataFileName, WorkUSERID_Name)
                cWorkLib.SetJsonDataParam2("getClsmon_Hist_IUD", sDataFileName, WorkCASENO, sstatus, smsg)
                If sstatus.Equals("Y") Then
                    Dim result1 As String = cWorkLib.SetJsonDataParam4("SetUpdCLSWORK_T_MON_HIST_ALL", SunMONEY, WorkCASENO, WorkSEQNO, WorkUSERID, sstatus, smsg)
                    If Not sstatus.Equals("Y") Then
                        MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                    End If
                Else
                    MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                End If

                DataStatus = DataType.Save '建立完成狀態

                SetInsEnabled(False, System.Drawing.Color.Silver)

                SetButton()
                DataGridView1.Enabled = True '可以選取資料
                DataGridView1.Refresh()
                ' The grid is cleared and requeried so it shows the service's copy, including
                ' whatever 序號 replaced the "99999" placeholder.
                cQueryCLSMON_HIST.ClearDataGrid(DataGridView1)
                GetQueryDataToDataGridView()
                Try
                    DataGridView1.Rows(NowRowC).Selected = True
                    DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(0)
                Catch ex As Exception

                End Try
                MessageBox.Show("已儲存成功!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                MessageBox.Show("儲存時發生問題: " & result, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If


        End If
    End Sub
End Class
