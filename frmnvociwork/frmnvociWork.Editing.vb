' Runs the main editing screen for contracted construction works. It loads the list of works from
' a web service into DataGridView1, binds the edit boxes to that list, and lets the user insert,
' update, delete and save a record or open detail dialogs for it. Each change follows the same
' cycle: remember the current grid row in NowRowC, write the record with
' setCLSWORK_T_JsonAndToZip, send it with SetJsonDataParam3, then clear and reload the grid
' through GetQueryDataToDataGridView and reselect the remembered row. DataStatus holds the editing
' mode; handlers set it before calling SetButton and SetInsEnabled, which read it to decide which
' buttons and fields are usable. sstatus and smsg carry each service call's outcome, with "Y"
' meaning success.
Imports System.Web.HttpUtility
Imports GarbeVia.QueryWork
Imports GarbeVia.PrintQueryWork
Imports GarbeVia.PrintQueryWorkDetails

Partial Public Class frmnvociWork
    Inherits System.Windows.Forms.Form

    Dim SystemPath As String = Application.StartupPath

    ''' <summary>
    ''' Fills and clears DataGridView1 from the downloaded work data.
    ''' </summary>
    Public cQueryWork As New GarbeVia.QueryWork
    Public cPrintQueryWork As New GarbeVia.PrintQueryWork

    ''' <summary>
    ''' Builds data file names and JSON request parameters, handles the zip files and calls the
    ''' services used throughout this form.
    ''' </summary>
    Public cWorkLib As New PelraRa.publicLib

    ''' <summary>
    ''' Caption shown on every message box in this form.
    ''' </summary>
    Public APP_NAME As String = "營造業承攬工程申報系統"
    ''' <summary>
    ''' Checked when the grid reloads outside Query mode; when True, the existing bindings are
    ''' removed before SetDataBindings binds the controls again.
    ''' </summary>
    Public FirstSetDataBindings As Boolean = False
    ''' <summary>
    ''' True while an update holds a non-empty WorkCheckSeva value from the service; insert, clear
    ''' and a successful save reset it to False.
    ''' </summary>
    Public WorkCheckSeva_Save As Boolean = False
    Public qCASENO As String = ""
    Public qCLSUNI As String = ""
    Public qCLSUNI_NAME As String = ""
    Public qWORKNAME As String = ""
    Public qP01_NAME As String = ""
    Public qFINISHED As String = ""
    Public qSENDED As String = ""
    Public qOP_USER As String = ""
    Public START_CLSDAT As String = ""
    Public cPrintQueryWorkDetails As New GarbeVia.PrintQueryWorkDetails

    Public Sub New()
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Opens frmworklist modally for the selected work, passing its case number, name, sequence,
    ''' user, sent status, authority, money amounts and EdtCLSYY as s_MON_HIST_ALL, then reloads the
    ''' grid and returns to the same row.
    ''' </summary>
    Private Sub Button6_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button6.Click
        ' With an empty grid there is no record to pass, so the user is only told to create a case
        ' first.
        If DataGridView1.RowCount <> 0 Then
            Dim frm = New frmworklist
            Try
                ' CurrentRow is Nothing when no cell is current; the inner Try then leaves NowRowC
                ' at its previous value.
                Try
                    NowRowC = DataGridView1.CurrentRow.Index
                Catch ex As Exception
                End Try
                frm.WorkCASENO = EdtCASENO.Text
                frm.WORKNAME = EdtWORKNAME.Text
                frm.CLSUNI_NAME = CLSUNI_NAME
                frm.WorkSEQNO = EdtSEQNO.Text
                frm.WorkUSERID = EdtWorkUSERID.Text
                frm.WorkUSERID_Name = WorkUSERID_Name
                frm.WorkSENDED = EdtSENDEDc.Text
                frm.AUTHORITY = AUTHORITY
                frm.money_a = edtmoney_a.Text
                frm.money_b = edtmoney_b.Text
                frm.money_c = edtmoney_c.Text
                frm.money_d = edtmoney_d.Text
                frm.s_MON_HIST_ALL = EdtCLSYY.Text
                frm.Owner = Me
                ' ShowDialog blocks until the dialog closes, and setting Owner keeps the dialog
                ' above this form.
                frm.ShowDialog()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                frm.Close()
                frm.Dispose()
                frm = Nothing
                Me.Show()
            End Try
            ' Any mode other than Query makes GetQueryDataToDataGridView check
            ' FirstSetDataBindings before it binds again.
            DataStatus = DataType.othen
            cQueryWork.ClearDataGrid(DataGridView1)

            GetQueryDataToDataGridView()
            ' If the reloaded list is shorter and NowRowC is past its last row, the exception is
            ' swallowed and the default selection stays. Setting CurrentCell is what moves
            ' CurrentRow; setting Selected alone only highlights the row.
            Try
                DataGridView1.Rows(NowRowC).Selected = True
                DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(6)
            Catch ex As Exception
            End Try
        Else
            MessageBox.Show("請先建立營造業承攬工程案件!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Same open, reload and reselect cycle as Button6, but it opens the frmMONEY dialog and passes
    ''' no work name or money amounts.
    ''' </summary>
    Private Sub Button9_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button9.Click

        If DataGridView1.RowCount <> 0 Then
            Dim frm = New MELSATOR.frmMONEY
            Try
                Try
                    NowRowC = DataGridView1.CurrentRow.Index
                Catch ex As Exception
                End Try
                frm.WorkCASENO = EdtCASENO.Text
                frm.CLSUNI_NAME = CLSUNI_NAME
                frm.WorkSEQNO = EdtSEQNO.Text
                frm.WorkUSERID = EdtWorkUSERID.Text
                frm.WorkUSERID_Name = WorkUSERID_Name
                frm.WorkSENDED = EdtSENDEDc.Text
                frm.AUTHORITY = AUTHORITY
                frm.Owner = Me
                frm.ShowDialog()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                frm.Close()
                frm.Dispose()
                frm = Nothing
                Me.Show()
            End Try
            DataStatus = DataType.othen
            cQueryWork.ClearDataGrid(DataGridView1)

            GetQueryDataToDataGridView()
            Try
                DataGridView1.Rows(NowRowC).Selected = True
                DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(6)
            Catch ex As Exception
            End Try
        Else
            MessageBox.Show("請先建立營造業承攬工程案件!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub

    ''' <summary>
    ''' Loads the grid first, then copies the shared unit name, unit code and user id into the
    ''' header boxes. It builds the title from the version, county, firm name and login type, and
    ''' enters Query mode.
    ''' </summary>
    Private Sub frmnvociWork_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GetQueryDataToDataGridView()
        EdtCLSUNI_NAME.Text = CLSUNI_NAME
        EdtCLSUNI.Text = WorkCLSUNI
        EdtWorkUSERID.Text = WorkUSERID

        Me.Text = "營造業承攬工程系統主畫面  版本號: " & sVer & "  申報縣市:" & PAS_NAME & "   營造廠名稱: " & CLSUNI_NAME & "    登錄身份別: " & sLonginType

        ComboBox1.Visible = False
        ' In Query mode SetButton enables update and delete only when rows exist, and it leaves
        ' BtnIns as it is.
        DataStatus = frmnvociWork.DataType.Query

        SetButton()

    End Sub
    ''' <summary>
    ''' Starts a new record. The edit fields are enabled and reset to their defaults, and the grid
    ''' is locked until the user saves or clears.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnIns.Click

        DataStatus = DataType.Insert
        SetInsEnabled(True, Color.White)
        SetInsclear()
        Call_ClearInsToDataView()
        ' New-row entry is switched on first and switched off again only when the grid already has
        ' rows, so with an empty grid it stays allowed.
        DataGridView1.AllowUserToAddRows = True
        If DataGridView1.Rows.Count <> 0 Then
            DataGridView1.AllowUserToAddRows = False
            ' The row in use before the insert is remembered so that ButClear and ButSave can
            ' reselect it after reloading.
            NowRowC = DataGridView1.CurrentRow.Index
            Try
                DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
                DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6)
            Catch ex As Exception
            End Try
            EdtCLSUNI.Text = WorkCLSUNI
        End If
        ' Clearing the check values means an insert never sends a WorkCheckSeva value fetched
        ' during an earlier update to SetJsonDataParam3.
        old_WorkCheckSeva = ""
        WorkCheckSeva = ""
        WorkCheckSeva_Save = False
        ' Disabling the grid stops the user moving to another row while editing. ButClear and a
        ' successful save enable it again.
        DataGridView1.Enabled = False
        SetButton()
        EdtWORKNAME.Focus()
    End Sub

    ''' <summary>
    ''' Gets the data file name for WorkCLSUNI and asks the getClsWork_T service to produce it for
    ''' the unit and user. On "Y" it runs CallZipText on the file and lets cQueryWork fill the grid,
    ''' keeping the returned view in MyDataView and its count in oldDataCount. A non-empty view is
    ''' bound to the edit controls; an empty one only resets them.
    ''' </summary>
    Public Sub GetQueryDataToDataGridView()
        Try
            sDataFileName = cWorkLib.GetDataFileName(WorkCLSUNI)
            cWorkLib.SetJsonDataParam("getClsWork_T", sDataFileName, sstatus, smsg, WorkCLSUNI, WorkUSERID)
            If sstatus = "Y" Then
                cWorkLib.CallZipText(sDataFileName)
                MyDataView = cQueryWork.CallWebServices_CLSWork_T(DataGridView1, sDataFileName)
                oldDataCount = MyDataView.Count
                If MyDataView.Count <> 0 Then
                    If DataStatus <> DataType.Query Then
                        If FirstSetDataBindings Then
                            RemoveDataBindings()
                        End If
                        SetDataBindings()
                    Else
                        SetDataBindings()
                    End If
                Else
                    SetInsclear()
                End If
            Else
                ' The service answered with a non-"Y" status, so smsg is shown and the grid is
                ' left as the caller prepared it.
                MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' Any exception, including one from binding, is reported with smsg and the full
            ' exception text, and is not passed on.
            MessageBox.Show("錯誤訊息 : " & smsg & "  " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Enables or disables the editable fields and paints them with SColor. Callers pass White for
    ''' editing and Silver for read-only.
    ''' </summary>
    Public Sub SetInsEnabled(ByVal EnabledTF As Boolean, ByVal SColor As Color)

        EdtWORKNAME.Enabled = EnabledTF
        EdtWORKNAME.BackColor = SColor
        EdtWORKAREA.Enabled = EnabledTF
        EdtWORKAREA.BackColor = SColor
        EdtP01_NAME.Enabled = EnabledTF
        EdtP01_NAME.BackColor = SColor
        EdtP04_NAME.Enabled = EnabledTF
        EdtP04_NAME.BackColor = SColor
        EdtLICENSE_DESC.Enabled = EnabledTF
        EdtLICENSE_DESC.BackColor = SColor
        edtcommence_date.Enabled = EnabledTF
        edtcommence_date.BackColor = SColor
        edtsign_date.Enabled = EnabledTF
        edtsign_date.BackColor = SColor
        edtpre_complete_date.Enabled = EnabledTF
        edtpre_complete_date.BackColor = SColor
        EdtCOMPLETE_DATE.Enabled = EnabledTF
        EdtCOMPLETE_DATE.BackColor = SColor
        EdtVALID_MONTH.Enabled = EnabledTF
        EdtVALID_MONTH.BackColor = SColor
        edtmoney_a.Enabled = EnabledTF
        edtmoney_a.BackColor = SColor
        edtmoney_b.Enabled = EnabledTF
        edtmoney_b.BackColor = SColor
        edtmoney_c.Enabled = EnabledTF
        edtmoney_c.BackColor = SColor
        EdtDESIGN_NAME.Enabled = EnabledTF
        EdtDESIGN_NAME.BackColor = SColor
        CombCLSNATURE.Enabled = EnabledTF
        CombCLSNATURE.BackColor = SColor
        EdtWORKPAGE.Enabled = EnabledTF
        EdtWORKPAGE.BackColor = SColor
        EdtWORKPAGE1.Enabled = EnabledTF
        EdtWORKPAGE1.BackColor = SColor
        CombFINISHED.Enabled = EnabledTF
        CombFINISHED.BackColor = SColor
        ' Price and USE_INDEX_KEY are editable only in update mode when CombFINISHED is at index 1
        ' or 2. For example, an insert with EnabledTF True still leaves both disabled and Silver,
        ' and index 0 (the default set by SetInsclear) disables them as well.
        If DataStatus = DataType.Updata Then
            If CombFINISHED.SelectedIndex = 1 Or CombFINISHED.SelectedIndex = 2 Then
                EdtPRICE.Enabled = True
                EdtUSE_INDEX_KEY.Enabled = True
                EdtPRICE.BackColor = Color.White
                EdtUSE_INDEX_KEY.BackColor = Color.White
            Else
                EdtPRICE.Enabled = False
                EdtUSE_INDEX_KEY.Enabled = False
                EdtPRICE.BackColor = Color.Silver
                EdtUSE_INDEX_KEY.BackColor = Color.Silver
            End If
        Else
            EdtPRICE.Enabled = False
            EdtUSE_INDEX_KEY.Enabled = False
            EdtPRICE.BackColor = Color.Silver
            EdtUSE_INDEX_KEY.BackColor = Color.Silver
        End If
    End Sub

    ''' <summary>
    ''' Resets the edit fields to a blank record. Text fields become empty, amount and page fields
    ''' become "0", combo boxes go to index 0, and the contractor name is prefilled with
    ''' CLSUNI_NAME.
    ''' </summary>
    Public Sub SetInsclear()
        EdtWORKNAME.Text = ""
        EdtWORKAREA.Text = ""
        EdtP01_NAME.Text = ""
        EdtP04_NAME.Text = CLSUNI_NAME
        EdtLICENSE_DESC.Text = ""
        edtcommence_date.Text = ""
        edtsign_date.Text = ""
        ' Setting SelectedIndex to 0 requires the combo box to hold at least one item; an empty
        ' list throws ArgumentOutOfRangeException.
        EdtSENDED.SelectedIndex = 0
        edtpre_complete_date.Text = ""
        EdtCOMPLETE_DATE.Text = ""
        EdtVALID_MONTH.Text = ""
        EdtWORKPAGE.Text = ""
        EdtWORKPAGE1.Text = "0"
        edtmoney_a.Text = "0"
        edtmoney_b.Text = "0"
        edtmoney_c.Text = "0"
        edtmoney_d.Text = "0"
        edtmoney_e.Text = "0"
        CombFINISHED.SelectedIndex = 0
        EdtDESIGN_NAME.Text = ""
        CombCLSNATURE.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Enables buttons from AUTHORITY and DataStatus. Insert and Updata leave only clear, save and
    ''' LinkLabel1 usable. Clear, Query and Save enable the rest, with update and delete depending
    ''' on whether the grid has rows.
    ''' </summary>
    Public Sub SetButton()
        ' AUTHORITY 0 disables the editing and printing buttons in any mode; Button4, Button6,
        ' Button9 and Button10 are not touched in this branch.
        If AUTHORITY = 0 Then
            BtnIns.Enabled = False
            BtnUpdata.Enabled = False
            ButDelete.Enabled = False
            ButClear.Enabled = False
            ButSave.Enabled = False
            Button5.Enabled = False
            LinkLabel1.Enabled = False
            Button11.Enabled = False
            Button12.Enabled = False
            ButPrint.Enabled = False
            Button13.Enabled = False
            Button2.Enabled = False
        Else
            If DataStatus = DataType.Insert Then
                BtnIns.Enabled = False
                BtnUpdata.Enabled = False
                ButDelete.Enabled = False
                ButClear.Enabled = True
                ButSave.Enabled = True
                Button6.Enabled = False
                Button5.Enabled = False
                Button9.Enabled = False
                ButPrint.Enabled = False
                Button10.Enabled = False
                LinkLabel1.Enabled = True
                Button2.Enabled = False
                Button4.Enabled = False
                Button11.Enabled = False
                Button12.Enabled = False
                ButPrint.Enabled = False
                Button13.Enabled = False
            ElseIf DataStatus = DataType.Updata Then
                BtnIns.Enabled = False
                BtnUpdata.Enabled = False
                ButDelete.Enabled = False
                ButClear.Enabled = True
                ButSave.Enabled = True
                Button6.Enabled = False
                Button5.Enabled = False
                Button9.Enabled = False
                ButPrint.Enabled = False
                Button10.Enabled = False
                LinkLabel1.Enabled = True
                Button2.Enabled = False
                Button4.Enabled = False
                Button11.Enabled = False
                Button12.Enabled = False
                ButPrint.Enabled = False
                Button13.Enabled = False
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
                Button6.Enabled = True
                Button5.Enabled = True
                Button9.Enabled = True
                ButPrint.Enabled = True
                Button10.Enabled = True
                LinkLabel1.Enabled = False
                Button2.Enabled = True
                Button4.Enabled = True
                Button11.Enabled = True
                Button12.Enabled = True
                ButPrint.Enabled = True
                Button13.Enabled = True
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
                Button6.Enabled = True
                Button5.Enabled = True
                Button9.Enabled = True
                ButPrint.Enabled = True
                Button10.Enabled = True
                LinkLabel1.Enabled = False
                Button2.Enabled = True
                Button4.Enabled = True
                Button11.Enabled = True
                Button12.Enabled = True
                ButPrint.Enabled = True
                Button13.Enabled = True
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
                Button6.Enabled = True
                Button5.Enabled = True
                Button9.Enabled = True
                ButPrint.Enabled = True
                Button10.Enabled = True
                LinkLabel1.Enabled = False
                Button2.Enabled = True
                Button4.Enabled = True
                Button11.Enabled = True
                Button12.Enabled = True
                ButPrint.Enabled = True
                Button13.Enabled = True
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
    ''' Updating is allowed only when CheckWork_SENDED returns "0"; otherwise the case status text
    ''' is shown and nothing changes.
    ''' </summary>
    Private Sub BtnUpdata_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BtnUpdata.Click
        If CheckWork_SENDED() = "0" Then
            ComboBox1.Visible = True
            DataStatus = DataType.Updata
            SetInsEnabled(True, Color.White)
            EdtWORKNAME.Focus()
            SetButton()
            ' NowRowC is reset to 0 so that it stays 0 if the grid has no current row when the
            ' next step reads it.
            NowRowC = 0


            ComboBox1.Visible = False
            Try
                NowRowC = DataGridView1.CurrentRow.Index

            Catch ex As Exception
            End Try

            ' Fetches the getCLSWORKCLSNATURE check value for the case. It is stored in
            ' WorkCheckSeva and later sent with the update through SetJsonDataParam3.
            WorkCheckSeva = cWorkLib.SetJsonDataParam1Result("getCLSWORKCLSNATURE", EdtCASENO.Text, sstatus, smsg)
            If WorkCheckSeva.Equals("") = False Then
                WorkCheckSeva_Save = True
            Else
                WorkCheckSeva_Save = False
            End If
            DataGridView1.Enabled = False
        Else
            MessageBox.Show("此案件狀態為:" & EdtSENDEDc.Text & ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Deletes the selected work after confirmation, but only when the case is not sent and
    ''' Checkclsworklist_t_YY returns "Y".
    ''' </summary>
    Private Sub ButDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButDelete.Click


        If CheckWork_SENDED() = "0" And Checkclsworklist_t_YY() = "Y" Then
            Dim tmpStr As String

            tmpStr = "請注意，資料刪除後將無法復原!" + vbCrLf + "確定要刪除本筆資料嗎？"
            Select Case MessageBox.Show(tmpStr, "刪除資料", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes

                    Dim NowRowCC As Integer = 0
                    Try

                        DataGridView1.AllowUserToDeleteRows = True
                        DataGridView1.AllowUserToAddRows = False
                        DataGridView1.AllowUserToDeleteRows = False
                        ' "Del" tells getClsWork_T_IUD which action to take, and the current row
                        ' index picks the MyDataView record that is written to the data file.
                        DataStatusName = "Del"
                        NowRowCC = DataGridView1.CurrentRow.Index

                        ' If reading CurrentRow throws, NowRowCC stays 0, so row 0 of MyDataView
                        ' is the one written.
                        If DataGridView1.RowCount = 0 Then
                            NowRowCC = 0

                        Else
                            NowRowCC = DataGridView1.CurrentRow.Index

                        End If

                    Catch ex As Exception

                    End Try
                    cWorkLib.setCLSWORK_T_JsonAndToZip(MyDataView, NowRowCC, sDataFileName, WorkUSERID_Name)
                    cWorkLib.SetJsonDataParam3("getClsWork_T_IUD", sDataFileName, DataStatusName, WorkCheckSeva, sstatus, smsg)
                    ' A failed delete only shows smsg; the grid is still cleared and reloaded
                    ' below.
                    If sstatus.Equals("Y") Then
                    Else
                        MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If

                    DataStatus = DataType.Delete
                    cQueryWork.ClearDataGrid(DataGridView1)

                    GetQueryDataToDataGridView()

                Case Windows.Forms.DialogResult.No
            End Select
        Else

            Dim msgstr As String
            msgstr = ""
            ' Only one reason is shown. The sent status is checked first, and the year check runs
            ' only if it passed; for example, a case that is both sent and filed last year gets
            ' only the status message.
            If CheckWork_SENDED() <> "0" Then
                MessageBox.Show("此案件狀態為:" & EdtSENDEDc.Text & ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                msgstr = "1"
            End If
            If msgstr.Equals("1") = False Then
                If Checkclsworklist_t_YY() <> "Y" Then
                    MessageBox.Show("此案件去年已申報過不可刪除,請確認資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If
        ' Whatever the outcome, the form ends in Delete mode, which makes SetButton refresh only
        ' the update and delete buttons.
        DataStatus = DataType.Delete
        SetButton()
    End Sub

    ''' <summary>
    ''' Cancels an insert or update by reloading the grid from the service, which drops any unsaved
    ''' edits. It also makes the fields read-only, enters Clear mode and reselects NowRowC.
    ''' </summary>
    Private Sub ButClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButClear.Click

        If DataGridView1.Rows.Count <> 0 Then
            If DataStatus = DataType.Insert Then
                DataGridView1.AllowUserToDeleteRows = True
                DataGridView1.AllowUserToAddRows = False
                DataGridView1.AllowUserToDeleteRows = False

                Dim NowRowCC As Integer = 0
                Try

                    NowRowCC = DataGridView1.CurrentRow.Index

                Catch ex As Exception

                End Try

            End If
            ' Clear mode must be set before reloading so that GetQueryDataToDataGridView takes its
            ' non-Query binding path.
            DataStatus = DataType.Clear
            SetInsEnabled(False, Color.Silver)
            cQueryWork.ClearDataGrid(DataGridView1)

            GetQueryDataToDataGridView()
            Try
                DataGridView1.Rows(NowRowC).Selected = True
                DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(6)
            Catch ex As Exception
            End Try

        End If
        ' These run even when the grid is empty and nothing was reloaded, so the grid and the
        ' buttons always return to browsing state.
        WorkCheckSeva_Save = False
        DataGridView1.Enabled = True
        SetButton()

    End Sub

    ''' <summary>
    ''' Saves the record being inserted or updated after a Yes/No confirmation and a check that the
    ''' case is still not sent.
    ''' </summary>
    Private Sub ButSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButSave.Click
        Dim dResult As DialogResult = MessageBox.Show("是否已完成輸入?", "資料輸入", MessageBoxButtons.YesNo)
        If dResult = Windows.Forms.DialogResult.Yes Then
            If CheckWork_SENDED() = "0" Then
                If DataStatus = DataType.Insert Then
                    ' Call_InsToDataView copies the edit fields into MyDataView, and AcceptChanges
                    ' then marks the table rows as unchanged.
                    Call_InsToDataView()
                    MyDataView.Table.AcceptChanges()
                ElseIf DataStatus = DataType.Updata Then
                    MyDataView.Table.AcceptChanges()
                    ' i counts every table row before the match, so if the case is the third row,
                    ' i is 2. If no row matches, the loop ends with i equal to the row count.
                    Dim i As Integer = 0
                    For Each row As DataRow In MyDataView.Table.Rows
                        If row.RowState <> DataRowState.Deleted Then
                            If row("案件編號").ToString = EdtCASENO.Text Then Exit For
                        End If
                        i = i + 1
                    Next
                    Call_TxtToTableRows(i)
                End If
                ' CheckDate returns an empty string when the entered data passes; any other text
                ' is shown as the reason the save did not go ahead.
                Dim Yo As String = CheckDate()
                If Yo.Equals("") Then
                    If DataStatus = DataType.Insert Then
                        DataStatusName = "Ins"
                    ElseIf DataStatus = DataType.Updata Then
                        DataStatusName = "Upd"
                    End If
                    ' The record written is taken from the grid's current row index, not from the
                    ' i found above.
                    cWorkLib.setCLSWORK_T_JsonAndToZip(MyDataView, DataGridView1.CurrentRow.Index, sDataFileName, WorkUSERID_Name)
                    cWorkLib.SetJsonDataParam3("getClsWork_T_IUD", sDataFileName, DataStatusName, WorkCheckSeva, sstatus, smsg)
                    If sstatus.Equals("Y") Then
                    Else
                        ' Not saved: the form stays in insert or update mode with the edits, as when CheckDate fails.
                        MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    ' After a successful save the grid is reloaded, the row is reselected, and the
                    ' form returns to read-only Save mode with the grid enabled again.
                    cQueryWork.ClearDataGrid(DataGridView1)
                    GetQueryDataToDataGridView()
                    Try
                        DataGridView1.Rows(NowRowC).Selected = True
                        DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(6)
                    Catch ex As Exception
                    End Try
                    DataStatus = frmnvociWork.DataType.Save
                    SetInsEnabled(False, Color.Silver)
                    SetButton()
                    DataGridView1.Enabled = True
                    DataGridView1.Refresh()
                    WorkCheckSeva_Save = False
                    MessageBox.Show("已儲存成功!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("儲存時發生問題: " & Yo, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("此案件狀態為:" & EdtSENDEDc.Text & ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        End If

    End Sub

End Class
