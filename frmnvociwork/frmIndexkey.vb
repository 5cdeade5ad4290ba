' Shows and edits the building-permit rows of one construction case (WorkCASENO). The rows come
' from a web-service call into a DataView, which is bound both to DataGridView1 and to the edit
' boxes. DataStatus records what the user is doing, and SetButton derives the button set from it
' together with AUTHORITY and WorkSENDED. Insert, update and delete each pack the whole view
' through cWorkLib, send it, then clear the grid and query again. GetQueryDataToDataGridView moves
' the bindings onto the new view each time. On Shown the combos are filled, and an insert followed
' by a clear puts the form into its idle state.
Imports PelraRa
Imports GarbeVia
Imports System.Windows.Forms.DataGridViewCellStyle
Public Class frmIndexkey
    '營造業承攬工程建築執照號碼
    Dim APP_NAME As String = "營造業承攬工程申報系統"
    Dim SystemPath As String = Application.StartupPath
    Private cQueryWork As New QueryWork
    Private cQueryCLSWORKINDEXKEY As New QueryCLSWORKINDEXKEY
    Private cWorkLib As New publicLib
    ''' <summary>
    ''' sDataFileName, sstatus and smsg are shared by every service call in the form, and each call
    ''' overwrites them. The code treats only sstatus "Y" as success and shows smsg otherwise.
    ''' </summary>
    Dim sDataFileName As String              '呼叫WebService dataFileName
    Dim sstatus As String      '呼叫WebService時回傳資料狀態
    Dim smsg As String             '呼叫WebService時回傳訊息

    ''' <summary>
    ''' NowRowC is the grid row that was current when an insert or update began. After a save or
    ''' clear re-queries, it is used to reselect that row, inside Try blocks because the new grid
    ''' may have fewer rows.
    ''' </summary>
    Dim NowRowC As Integer  '紀錄目前作用中的rows位置
    Private DataStatusName As String   '資料狀態
    Private drv As DataRowView    '宣告一個DataRowView
    ''' <summary>
    ''' SetDataBindings sets this to True. GetQueryDataToDataGridView reads it so it removes
    ''' bindings only after a first set exists.
    ''' </summary>
    Dim FirstSetDataBindings As Boolean = False                      '設定首次
    ''' <summary>
    ''' Each query replaces this with a new view returned by cQueryCLSWORKINDEXKEY. Controls still
    ''' bound to the old view must be unbound and rebound to the new one.
    ''' </summary>
    Dim MyDataView As DataView  '宣告一個DataView


    Private Enum DataType   '資料狀態
        Delete = 0   '刪除
        Updata = 1   '編輯
        Insert = 2   '新增
        Clear = 3    '清除(點新增之後)
        Save = 4     '儲存
        Query = 5    '查詢
    End Enum
    ''' <summary>
    ''' The Load handler sets this to Query before the first SetButton. Every button handler sets it
    ''' before it calls SetButton or GetQueryDataToDataGridView, because both branch on it.
    ''' </summary>
    Private DataStatus As DataType            '資料狀態

    ''' <summary>
    ''' The caller is expected to set these before the form is shown. Load uses WorkCASENO and
    ''' CLSUNI_NAME. WorkSENDED must hold at least one character, since its first character is read
    ''' with Substring(0, 1), and "0" there is the only value that allows edits.
    ''' </summary>
    Public Property CLSUNI_NAME As String
    Public Property WorkUSERID As String
    Public Property WorkUSERID_Name As String
    Public Property WorkYYY As String
    Public Property WorkKIND As String
    Public Property WorkNO1 As String
    Public Property WorkINDEX_KEY As String
    Public Property WorkLICENSE_DESC As String
    Public Property Workcommence_date As String
    Public Property WorkCOMPLETE_DATE As String
    Public Property Workpre_complete_date As String
    Public Property WorkUSE_INDEX_KEY As String
    Public Property WorkUSE_LICENSE_DESC As String
    Public Property WorkSENDED As String
    Public Property WorkCASENO As String
    Public Property AUTHORITY As String

    ''' <summary>
    ''' Both conditions are joined with Or, not OrElse, so WorkSENDED is read even when AUTHORITY is
    ''' "0". Example: AUTHORITY "1" with WorkSENDED "0x" follows the DataStatus branches, while
    ''' WorkSENDED "1x" disables all six buttons.
    ''' </summary>
    Public Sub SetButton()
        If AUTHORITY.Equals("0") Or Not WorkSENDED.Substring(0, 1).Equals("0") Then   '未授權喪失權限所有按鈕關閉
            BtnIns.Enabled = False              '新增功能按鈕
            BtnUpdata.Enabled = False           '修改功能按鈕
            ButDelete.Enabled = False           '刪除功能按鈕
            ButClear.Enabled = False            '清除功能按鈕
            ButSave.Enabled = False             '儲存功能按鈕
            Button1.Enabled = False             '使用執照查詢按鈕
        Else       '取得授權 依照狀態決定
            ' During an insert, the only ways out are saving the new row or clearing it.
            If DataStatus = DataType.Insert Then      '新增按鈕
                BtnIns.Enabled = False              '新增功能按鈕
                BtnUpdata.Enabled = False           '修改功能按鈕
                ButDelete.Enabled = False           '刪除功能按鈕
                ButClear.Enabled = True             '清除功能按鈕
                ButSave.Enabled = True              '儲存功能按鈕
                Button1.Enabled = False          '使用執照查詢按鈕
            ElseIf DataStatus = DataType.Updata Then  '修改資料狀態
                BtnIns.Enabled = False              '新增功能按鈕
                BtnUpdata.Enabled = False           '修改功能按鈕
                ButDelete.Enabled = False           '刪除功能按鈕
                ButClear.Enabled = True             '清除功能按鈕
                ButSave.Enabled = True              '儲存功能按鈕
                Button1.Enabled = True             '使用執照查詢按鈕
            ElseIf DataStatus = DataType.Clear Then '清空為初始
                BtnIns.Enabled = True              '新增功能按鈕
                If DataGridView1.Rows.Count <> 0 Then
                    BtnUpdata.Enabled = True           '修改功能按鈕
                    ButDelete.Enabled = True           '刪除功能按鈕
                Else
                    BtnUpdata.Enabled = False           '修改功能按鈕
                    ButDelete.Enabled = False           '刪除功能按鈕
                End If
                ButClear.Enabled = False            '清除功能按鈕
                ButSave.Enabled = False             '儲存功能按鈕
                Button1.Enabled = False             '使用執照查詢按鈕
            ElseIf DataStatus = DataType.Query Then '查詢(1、按下清除顯示全部資料會進來)
                If DataGridView1.Rows.Count <> 0 Then
                    BtnUpdata.Enabled = True           '修改功能按鈕
                    ButDelete.Enabled = True           '刪除功能按鈕
                Else
                    BtnUpdata.Enabled = False           '修改功能按鈕
                    ButDelete.Enabled = False           '刪除功能按鈕
                End If
                ButClear.Enabled = False            '清除功能按鈕
                ButSave.Enabled = False             '儲存功能按鈕
                Button1.Enabled = False             '使用執照查詢按鈕
            ElseIf DataStatus = DataType.Save Then  '儲存資料
                BtnIns.Enabled = True              '新增功能按鈕
                If DataGridView1.Rows.Count <> 0 Then
                    BtnUpdata.Enabled = True           '修改功能按鈕
                Else
                    BtnUpdata.Enabled = False           '修改功能按鈕
                End If
                ButDelete.Enabled = True           '刪除功能按鈕
                ButClear.Enabled = False            '清除功能按鈕
                ButSave.Enabled = False             '儲存功能按鈕
                Button1.Enabled = False             '使用執照查詢按鈕
            ElseIf DataStatus = DataType.Delete Then '刪除後
                If DataGridView1.Rows.Count <> 0 Then
                    BtnUpdata.Enabled = True           '修改功能按鈕
                    ButDelete.Enabled = True           '刪除功能按鈕
                Else
                    BtnUpdata.Enabled = False           '修改功能按鈕
                    ButDelete.Enabled = False           '刪除功能按鈕
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Locks or unlocks the editable boxes and colours them: White when editable, Silver when
    ''' locked. EdtCASENO, EdtSEQ, edtLICENSE_DESC, edtINDEX_KEY and edtUSE_INDEX_KEY are not
    ''' touched. Their enabled state is set elsewhere; CheckWork_SENDED switches edtLICENSE_DESC on
    ''' only for a moment.
    ''' </summary>
    Public Sub SetInsEnabled(ByVal EnabledTF As Boolean, ByVal SColor As Color)
        cmbPAS.Enabled = EnabledTF                        '縣市別
        cmbPAS.BackColor = SColor
        EdtYYY.Enabled = EnabledTF
        EdtYYY.BackColor = SColor
        edtKIND.Enabled = EnabledTF                       '執照類別
        edtKIND.BackColor = SColor
        EdtNO1.Enabled = EnabledTF
        EdtNO1.BackColor = SColor
        edtcommence_date.Enabled = EnabledTF              '開工日期
        edtcommence_date.BackColor = SColor
        edtpre_complete_date.Enabled = EnabledTF          '預定竣工日期
        edtpre_complete_date.BackColor = SColor
        edtCOMPLETE_DATE.Enabled = EnabledTF              '實際竣工日期
        edtCOMPLETE_DATE.BackColor = SColor
        edtUSE_LICENSE_DESC.Enabled = EnabledTF           '使用執照年度
        edtUSE_LICENSE_DESC.BackColor = SColor
    End Sub
    ''' <summary>
    ''' Blanks the typed year, number, date, serial and use-permit boxes. The two combos, EdtCASENO
    ''' and the permit description and key boxes keep their values.
    ''' </summary>
    Public Sub SetInsclear()
        EdtYYY.Text = ""
        EdtNO1.Text = ""
        edtcommence_date.Text = ""       '開工日期
        edtpre_complete_date.Text = ""   '預定竣工日期
        edtCOMPLETE_DATE.Text = ""       '實際竣工日期
        EdtSEQ.Text = ""
        edtUSE_LICENSE_DESC.Text = ""
    End Sub
    ''' <summary>
    ''' Binds thirteen controls to the columns of the current MyDataView. The two combos bind
    ''' SelectedValue and the rest bind Text. WinForms refuses a second binding on the same
    ''' property, so RemoveDataBindings must run first whenever these are already in place.
    ''' </summary>
    Public Sub SetDataBindings()

        cmbPAS.DataBindings.Add("SelectedValue", MyDataView, "縣市別")
        EdtYYY.DataBindings.Add("Text", MyDataView, "執照年度")
        edtKIND.DataBindings.Add("SelectedValue", MyDataView, "執照類別")
        EdtNO1.DataBindings.Add("Text", MyDataView, "執照號碼")
        edtcommence_date.DataBindings.Add("Text", MyDataView, "開工日期")
        edtpre_complete_date.DataBindings.Add("Text", MyDataView, "預定竣工日期")
        edtCOMPLETE_DATE.DataBindings.Add("Text", MyDataView, "實際竣工日期")
        EdtCASENO.DataBindings.Add("Text", MyDataView, "案件編號")
        EdtSEQ.DataBindings.Add("Text", MyDataView, "序號")
        edtLICENSE_DESC.DataBindings.Add("Text", MyDataView, "執照號碼中文")
        edtINDEX_KEY.DataBindings.Add("Text", MyDataView, "INDEX_KEY")
        edtUSE_LICENSE_DESC.DataBindings.Add("Text", MyDataView, "使用執照中文")
        edtUSE_INDEX_KEY.DataBindings.Add("Text", MyDataView, "使用執照")
        FirstSetDataBindings = True
    End Sub
    ''' <summary>
    ''' iRow indexes MyDataView.Table.Rows, not the view's sorted or filtered order. The combos
    ''' store SelectedIndex, which equals their value because getCmbPAS and getKIND build lists
    ''' whose row n has value "n". For example, area row 7 stores 7, the same as its value "7".
    ''' </summary>
    Public Sub Call_TxtToTableRows(ByVal iRow As Integer)

        MyDataView.Table.Rows(iRow).Item("執照年度") = EdtYYY.Text
        MyDataView.Table.Rows(iRow).Item("執照類別") = edtKIND.SelectedIndex
        MyDataView.Table.Rows(iRow).Item("執照號碼") = EdtNO1.Text
        MyDataView.Table.Rows(iRow).Item("開工日期") = edtcommence_date.Text
        MyDataView.Table.Rows(iRow).Item("預定竣工日期") = edtpre_complete_date.Text
        MyDataView.Table.Rows(iRow).Item("實際竣工日期") = edtCOMPLETE_DATE.Text
        MyDataView.Table.Rows(iRow).Item("序號") = EdtSEQ.Text
        MyDataView.Table.Rows(iRow).Item("案件編號") = EdtCASENO.Text
        MyDataView.Table.Rows(iRow).Item("執照號碼中文") = edtLICENSE_DESC.Text
        MyDataView.Table.Rows(iRow).Item("INDEX_KEY") = edtINDEX_KEY.Text
        MyDataView.Table.Rows(iRow).Item("使用執照中文") = edtUSE_LICENSE_DESC.Text
        MyDataView.Table.Rows(iRow).Item("使用執照") = edtUSE_INDEX_KEY.Text
        MyDataView.Table.Rows(iRow).Item("縣市別") = cmbPAS.SelectedIndex   '縣市別
    End Sub
    ''' <summary>
    ''' Writes the box contents into drv, the row that Call_ClearInsToDataView created, and EndEdit
    ''' commits it to the table. The serial is always the fixed "99999" here, and the case number
    ''' comes from WorkCASENO rather than from the box.
    ''' </summary>
    Public Sub Call_InsToDataView()
        drv("執照年度") = EdtYYY.Text
        drv("執照號碼") = EdtNO1.Text
        drv("開工日期") = edtcommence_date.Text       '開工日期
        drv("預定竣工日期") = edtpre_complete_date.Text   '預定竣工日期
        drv("實際竣工日期") = edtCOMPLETE_DATE.Text       '實際竣工日期
        drv("執照類別") = edtKIND.SelectedIndex
        drv("序號") = "99999"
        drv("案件編號") = WorkCASENO
        drv("執照號碼中文") = edtLICENSE_DESC.Text
        drv("INDEX_KEY") = edtINDEX_KEY.Text
        drv("使用執照中文") = edtUSE_LICENSE_DESC.Text
        drv("使用執照") = edtUSE_INDEX_KEY.Text
        drv("縣市別") = cmbPAS.SelectedIndex   '縣市別
        drv.EndEdit()
    End Sub
    ''' <summary>
    ''' The controls listed here must be exactly those bound in SetDataBindings. A control left
    ''' bound would make the next SetDataBindings fail on its second Add.
    ''' </summary>
    Public Sub RemoveDataBindings()
        ' Mono leaves a removed binding on its box's events: a box leaving focus would write into the old
        ' view's row and refill every box from it. Suspending the old view's manager stops those bindings.
        EdtYYY.DataBindings("Text").BindingManagerBase.SuspendBinding()
        EdtYYY.DataBindings.Remove(EdtYYY.DataBindings("Text"))
        edtKIND.DataBindings.Remove(edtKIND.DataBindings("SelectedValue"))
        EdtNO1.DataBindings.Remove(EdtNO1.DataBindings("Text"))
        EdtCASENO.DataBindings.Remove(EdtCASENO.DataBindings("Text"))
        EdtSEQ.DataBindings.Remove(EdtSEQ.DataBindings("Text"))
        edtcommence_date.DataBindings.Remove(edtcommence_date.DataBindings("Text"))  '開工日期
        edtpre_complete_date.DataBindings.Remove(edtpre_complete_date.DataBindings("Text")) '預定竣工日期
        edtCOMPLETE_DATE.DataBindings.Remove(edtCOMPLETE_DATE.DataBindings("Text"))    '實際竣工日期
        edtLICENSE_DESC.DataBindings.Remove(edtLICENSE_DESC.DataBindings("Text"))  '執照號碼中文
        edtINDEX_KEY.DataBindings.Remove(edtINDEX_KEY.DataBindings("Text"))  'INDEX_KEY
        edtUSE_LICENSE_DESC.DataBindings.Remove(edtUSE_LICENSE_DESC.DataBindings("Text"))  '使用執照中文
        edtUSE_INDEX_KEY.DataBindings.Remove(edtUSE_INDEX_KEY.DataBindings("Text"))    '使用執照
        cmbPAS.DataBindings.Remove(cmbPAS.DataBindings("SelectedValue"))   '縣市別
    End Sub
    ''' <summary>
    ''' Adds a blank row for the case to the view and keeps it in drv for Call_InsToDataView. The
    ''' area and permit-kind columns are not set here, so they keep the table's defaults.
    ''' </summary>
    Public Sub Call_ClearInsToDataView()
        drv = MyDataView.AddNew
        drv("案件編號") = WorkCASENO
        drv("執照年度") = ""
        drv("執照號碼") = ""
        drv("開工日期") = ""       '開工日期
        drv("預定竣工日期") = ""   '預定竣工日期
        drv("實際竣工日期") = ""       '實際竣工日期
        drv("序號") = "99999"
        drv("執照號碼中文") = "" '執照號碼中文
        drv("INDEX_KEY") = ""  'INDEX_KEY 
        drv("使用執照中文") = ""  '使用執照中文
        drv("使用執照") = ""    '使用執照
        drv.EndEdit()
        '將此異動認可
        MyDataView.Table.AcceptChanges()
    End Sub
    ''' <summary>
    ''' Returns the first error found, or an empty string when all fields pass, and moves focus to
    ''' the box at fault. It checks the year, the start date, the planned completion date and the
    ''' actual completion date, in that order. A blank year or a blank actual completion date is
    ''' accepted, but a blank start or planned completion date is an error.
    ''' </summary>
    Public Function CheckDate() As String
        CheckDate = "" '傳回初始值
        Dim sDate As String
        '該物件接受民國年日期格式資料
        '共7碼 前面三碼為年度 後面2碼為月份 末2碼為日
        If CheckDate.Equals("") Then
            '檢查年度是否空白,空白會顯示空白
            If Not EdtYYY.Text.Equals("") Then
                ' IsNumeric is tested first, then cWorkLib.CheckInputCharType. Its failure is
                ' reported as full-width digits.
                If IsNumeric(EdtYYY.Text) = False Then
                    CheckDate = "年度 : 輸入非數字資料"
                    EdtYYY.Focus()
                ElseIf cWorkLib.CheckInputCharType(EdtYYY.Text) = False Then
                    CheckDate = "年度 : 輸入非數字資料含有全形數字資料"
                    EdtYYY.Focus()
                End If
            End If
        End If
        '開工日期
        If CheckDate.Equals("") Then
            If Not edtcommence_date.Text.Equals("") Then
                Try
                    If IsNumeric(edtcommence_date.Text) = False Then
                        CheckDate = "開工日期 : 輸入非數字資料"
                        edtcommence_date.Focus()
                    ElseIf cWorkLib.CheckInputCharType(edtcommence_date.Text) = False Then
                        CheckDate = "開工日期 : 輸入非數字資料含有全形數字資料"
                        edtcommence_date.Focus()
                    Else
                        ' A date must be exactly seven digits: three for the ROC year, then month
                        ' and day. For example, "1120315" passes this step, while "120315" gets
                        ' the too-short message.
                        If edtcommence_date.Text.Length = 7 Then '檢查長度為7碼
                            ' The year part plus 1911 is an Integer, and & joins it as text. For
                            ' example, "1120315" becomes 112 + 1911 = 2023 joined to "0315",
                            ' giving "20230315".
                            sDate = CInt(edtcommence_date.Text.Substring(0, 3)) + 1911 & edtcommence_date.Text.Substring(3, 4)
                            ' "20230315" formatted with "0000/00/00" gives "2023/03/15", which
                            ' IsDate accepts. "1120230" gives "2023/02/30", which IsDate rejects.
                            sDate = Strings.Format(CInt(sDate), "0000/00/00")
                            If Not IsDate(sDate) Then
                                CheckDate = "開工日期 : 輸入非日期資料"
                                edtcommence_date.Focus()
                            End If
                        Else
                            CheckDate = "開工日期 : 輸入日期碼數不足,日期須輸入7碼"
                            edtcommence_date.Focus()
                        End If
                    End If
                Catch ex As Exception
                    CheckDate = "開工日期 : 輸入非日期資料"
                    edtcommence_date.Focus()
                End Try
            Else
                ' A blank start date is rejected. This is one of the two required dates.
                If edtcommence_date.Text.Equals("") Then
                    CheckDate = "開工日期 : 不可為空白!!"
                    edtcommence_date.Focus()
                End If
            End If
        End If
        '竣工日期
        If CheckDate.Equals("") Then
            If Not edtpre_complete_date.Text.Equals("") Then
                Try
                    If IsNumeric(edtpre_complete_date.Text) = False Then
                        CheckDate = "預定竣工日期 : 輸入非數字資料"
                        edtpre_complete_date.Focus()
                    ElseIf cWorkLib.CheckInputCharType(edtpre_complete_date.Text) = False Then
                        CheckDate = "預定竣工日期 : 輸入非數字資料含有全形數字資料"
                        edtpre_complete_date.Focus()
                    Else
                        If edtpre_complete_date.Text.Length = 7 Then '檢查長度為7碼
                            sDate = CInt(edtpre_complete_date.Text.Substring(0, 3)) + 1911 & edtpre_complete_date.Text.Substring(3, 4)
                            sDate = Strings.Format(CInt(sDate), "0000/00/00")
                            If Not IsDate(sDate) Then
                                CheckDate = "預定竣工日期 : 輸入非日期資料"
                                edtpre_complete_date.Focus()
                            End If
                        Else
                            CheckDate = "預定竣工日期 : 輸入日期碼數不足,日期須輸入7碼"
                            edtpre_complete_date.Focus()
                        End If
                    End If
                Catch ex As Exception
                    CheckDate = "預定竣工日期 : 輸入非日期資料"
                    edtpre_complete_date.Focus()
                End Try
            Else
                If edtpre_complete_date.Text.Equals("") Then
                    CheckDate = "預定竣工日期 : 不可為空白!!"
                    edtpre_complete_date.Focus()
                End If
            End If
        End If
        '檢查實際竣工日期
        If CheckDate.Equals("") Then
            ' Unlike the other two dates, a blank actual completion date has no Else branch, so it
            ' passes.
            If Not edtCOMPLETE_DATE.Text.Equals("") Then
                Try
                    If IsNumeric(edtCOMPLETE_DATE.Text) = False Then
                        CheckDate = "實際竣工日期 : 輸入非數字資料"
                        edtCOMPLETE_DATE.Focus()
                    ElseIf cWorkLib.CheckInputCharType(edtCOMPLETE_DATE.Text) = False Then
                        CheckDate = "實際竣工日期 : 輸入非數字資料含有全形數字資料"
                        edtCOMPLETE_DATE.Focus()
                    Else
                        If edtCOMPLETE_DATE.Text.Length = 7 Then '檢查長度為7碼
                            sDate = CInt(edtCOMPLETE_DATE.Text.Substring(0, 3)) + 1911 & edtCOMPLETE_DATE.Text.Substring(3, 4)
                            sDate = Strings.Format(CInt(sDate), "0000/00/00")
                            If Not IsDate(sDate) Then
                                CheckDate = "實際竣工日期 : 輸入非日期資料"
                                edtCOMPLETE_DATE.Focus()
                            End If
                        Else
                            CheckDate = "實際竣工日期 : 輸入日期碼數不足,日期須輸入7碼"
                            edtCOMPLETE_DATE.Focus()
                        End If
                    End If
                Catch ex As Exception
                    CheckDate = "實際竣工日期 : 輸入非日期資料"
                    edtCOMPLETE_DATE.Focus()
                End Try
            End If
        End If
    End Function

    ''' <summary>
    ''' Load runs before Shown. The rows are therefore queried and bound here, before
    ''' frmIndexkey_Shown gives the two combos their lists.
    ''' </summary>
    Private Sub frmIndexkey_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        EdtCASENO.Text = WorkCASENO
        Me.Text = "營造業承攬工程估驗紀錄畫面 " & " 營造廠名稱: " + CLSUNI_NAME
        GetQueryDataToDataGridView()
        DataStatus = DataType.Query '設定資料狀態
        SetButton()   '設定按鈕狀態
    End Sub
    '抓資料
    Public Sub GetQueryDataToDataGridView()
        Try
            sDataFileName = cWorkLib.GetDataFileName(WorkCASENO)
            cWorkLib.SetJsonDataParam2("getCLSWORKINDEXKEY_Q", sDataFileName, WorkCASENO, sstatus, smsg)
            If sstatus = "Y" Then
                Call cWorkLib.CallZipText(sDataFileName)
                MyDataView = cQueryCLSWORKINDEXKEY.CallWebServices_CLSWORKINDEXKEY(DataGridView1, sDataFileName)
                If MyDataView.Count <> 0 Then
                    ' Outside the Query state, a previous binding set is removed before rebinding
                    ' to the new view. The Query state is the one set by Load for the first load.
                    If DataStatus <> DataType.Query Then
                        If FirstSetDataBindings = True Then '第一次設定的時候不用移除
                            RemoveDataBindings()
                        End If
                        SetDataBindings()
                    Else
                        SetDataBindings()
                    End If
                Else
                    SetInsclear()   '清除資料
                End If
            Else
                MessageBox.Show("錯誤訊息 : " + smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            ' An exception in any step, including an unexpected reply, is shown with whatever smsg
            ' the last call left.
            MessageBox.Show("錯誤訊息 : " + smsg + (" ") + ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    '新增時只有一筆資料
    Private Sub BtnIns_Click(sender As Object, e As EventArgs) Handles BtnIns.Click
        ' New rows are only allowed while the first character of WorkSENDED is "0".
        If WorkSENDED.Substring(0, 1).Equals("0") Then                           '未發文才可增刪
            DataStatus = DataType.Insert   '設定資料狀態 新增因為檢查項目要一項一項新增
            SetInsEnabled(True, Color.White)
            SetInsclear()
            ' This adds the blank row to the view, so the grid gains a row that the boxes then
            ' edit.
            Call_ClearInsToDataView()           '執行清除新增一筆資料,然後現在Row指向資料 
            '隱藏新增列(因為只有一筆清除新增) 
            DataGridView1.AllowUserToAddRows = True
            ' Adding rows is switched on just before this count, so the count includes the grid's
            ' new-row line while it is checked.
            If DataGridView1.Rows.Count <> 0 Then
                NowRowC = DataGridView1.CurrentRow.Index
                DataGridView1.AllowUserToAddRows = False
                Try '該圖表可能沒資料,會導致錯誤,錯誤不處理
                    ' Selects the last grid row, which is the blank row just added. For example,
                    ' with three loaded rows it ends as row index 3.
                    DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
                    DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(0)
                Catch ex As Exception
                End Try
            End If
            ' The grid is disabled so the user cannot move the binding to another row mid-insert.
            ' ButClear and a successful ButSave enable it again.
            DataGridView1.Enabled = False
            SetButton()
            EdtYYY.Focus()
        Else
            MessageBox.Show("此案件狀態為:" & WorkSENDED & ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub BtnUpdata_Click(sender As Object, e As EventArgs) Handles BtnUpdata.Click
        If WorkSENDED.Substring(0, 1).Equals("0") Then                           '未發文才可增刪
            DataStatus = DataType.Updata   '設定資料狀態
            SetInsEnabled(True, Color.White)
            EdtYYY.Focus()
            SetButton()
            ' The row is remembered so it can be reselected after the save or clear re-queries.
            ' The grid is then locked so the bound row cannot change while editing.
            NowRowC = DataGridView1.CurrentRow.Index
            DataGridView1.Enabled = False
        Else
            MessageBox.Show("此案件狀態為:" & WorkSENDED & ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    '刪除資料時,為了安全案件編號,序號謹慎使用 
    Private Sub ButDelete_Click(sender As Object, e As EventArgs) Handles ButDelete.Click
        If WorkSENDED.Substring(0, 1).Equals("0") Then                           '未發文才可增刪
            Select Case MessageBox.Show("請注意，資料刪除後將無法復原!" & vbCrLf & "確定要刪除本筆資料嗎？", "刪除資料", MessageBoxButtons.YesNo, MessageBoxIcon.Question)
                Case Windows.Forms.DialogResult.Yes        '執行刪除
                    '刪除節點
                    DataGridView1.AllowUserToDeleteRows = True                 '允許刪除
                    ' The grid's current row index is used as the view index. The table keeps the
                    ' row marked Deleted, because AcceptChanges is not called on this path.
                    MyDataView.Delete(DataGridView1.CurrentRow.Index)          '刪除資料表列
                    DataGridView1.AllowUserToAddRows = False      '不允許新增
                    DataGridView1.AllowUserToDeleteRows = False   '不允許刪除
                    DataStatusName = "Del"            '設定表頭顯示目前狀態
                    Dim NowRowD As Integer = 0
                    ' CurrentRow can be Nothing once the last row is gone. The exception is
                    ' ignored and NowRowD stays 0.
                    Try
                        NowRowD = DataGridView1.CurrentRow.Index
                        If DataGridView1.RowCount = 0 Then
                            NowRowD = 0
                        Else
                            NowRowD = DataGridView1.CurrentRow.Index
                        End If
                    Catch ex As Exception
                    End Try
                    sDataFileName = cWorkLib.GetDataFileName(WorkCASENO)
                    ' The view (minus the deleted row), the row index, the user name and both
                    ' combo indexes are handed to cWorkLib. The file it builds is then sent with
                    ' the "getCLSWORKINDEXKEY_IUD" request.
                    cWorkLib.setCLSWORKINDEXKEY_JsonAndToZip(MyDataView, NowRowD, sDataFileName, WorkUSERID_Name, edtKIND.SelectedIndex, cmbPAS.SelectedIndex)
                    cWorkLib.SetJsonDataParam2("getCLSWORKINDEXKEY_IUD", sDataFileName, WorkCASENO, sstatus, smsg)
                    ' The state is set before the re-query so GetQueryDataToDataGridView rebinds
                    ' the boxes to the new view. The sstatus of the delete call is not checked
                    ' before the re-query.
                    DataStatus = DataType.Delete   '設定資料狀態
                    cQueryCLSWORKINDEXKEY.ClearDataGrid(DataGridView1)       '將該作用的dataGrid rows清空
                    '重新執行一次查詢
                    GetQueryDataToDataGridView()                            '04.沒資料將清除動作
                Case Windows.Forms.DialogResult.No          '取消刪除
            End Select
            ' This also runs when the user answers No, so SetButton always applies the Delete
            ' branch after this handler.
            DataStatus = DataType.Delete                '設定資料狀態
            SetButton()                                 '設定按鈕狀態
        Else
            MessageBox.Show("此案件狀態為:" & WorkSENDED & ",無法修改資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub
    ''' <summary>
    ''' Cancels an insert or update. The view is rebuilt from the service, which drops any unsaved
    ''' blank row or edited values, and NowRowC is reselected.
    ''' </summary>
    Private Sub ButClear_Click(sender As Object, e As EventArgs) Handles ButClear.Click
        If DataStatus = DataType.Insert Then '因為新增只有一筆資料,所以在做新增刪除一筆
            ' In the insert state this leaves the grid's add and delete flags both False. The row
            ' index read below is not used afterwards.
            DataGridView1.AllowUserToDeleteRows = True                    '允許刪除
            DataGridView1.AllowUserToAddRows = False                      '不允許新增
            DataGridView1.AllowUserToDeleteRows = False                   '不允許刪除
            Dim NowRowD As Integer = 0
            Try
                NowRowD = DataGridView1.CurrentRow.Index
            Catch ex As Exception
            End Try
        End If
        ' Clear is set before the re-query so the old bindings are removed and rebuilt on the new
        ' view.
        DataStatus = DataType.Clear                               '設定資料狀態
        SetInsEnabled(False, Color.Silver)
        cQueryCLSWORKINDEXKEY.ClearDataGrid(DataGridView1)       '將該作用的dataGrid rows清空
        '重新執行一次查詢
        GetQueryDataToDataGridView()                            '04.沒資料將清除動作
        Try
            ' NowRowC can exceed the re-queried row count, for example after rows were removed
            ' elsewhere. The resulting exception is ignored and the selection stays where the grid
            ' put it.
            DataGridView1.Rows(NowRowC).Selected = True
            DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(0)
        Catch ex As Exception
        End Try
        DataGridView1.Enabled = True
        SetButton()
    End Sub

    Private Sub ButSave_Click(sender As Object, e As EventArgs) Handles ButSave.Click
        Dim msg As DialogResult                                        '儲存警示訊息
        Dim sCheckMsg As String                                                 '錯誤訊息
        msg = MessageBox.Show("是否已完成輸入?", "資料輸入", MessageBoxButtons.YesNo)
        If msg = Windows.Forms.DialogResult.Yes Then
            ' An insert copies the boxes into drv and accepts the row. An update finds the
            ' matching table row and copies the boxes into it. Both happen before CheckDate, so an
            ' invalid date is already in the table when the error shows. Only ButClear's re-query
            ' removes it.
            If DataStatus = DataType.Insert Then '新增狀態
                Call Call_InsToDataView()        '執行輸入值顯示在dataview,datatable,datagridview
                '認可變更
                MyDataView.Table.AcceptChanges()
            ElseIf DataStatus = DataType.Updata Then      '修改 修改模式資料尚未轉入datatable
                ' AcceptChanges removes rows pending deletion from the table. The loop then finds
                ' the table index of the row whose case number and serial match the form.
                ' Under Mono the reset that AcceptChanges raises refills the bound boxes from the row
                ' without first taking their text into it, so a value set by code and never left by
                ' focus (the looked-up 使用執照 key) is written to the row first.
                For Each b As Binding In BindingContext(MyDataView).Bindings
                    b.WriteValue()
                Next
                MyDataView.Table.AcceptChanges() '移入OK後,先接受,再資料遞回
                ' iRow counts every table row, including Deleted ones, so it stays a Table.Rows
                ' index. For example, with serials "1", "2" and "3" and EdtSEQ "2", the loop exits
                ' with iRow 1.
                Dim iRow As Integer = 0
                Dim oRow As DataRow
                For Each oRow In MyDataView.Table.Rows
                    If Not oRow.RowState = DataRowState.Deleted Then
                        If (oRow.Item("案件編號").ToString = EdtCASENO.Text) And (oRow.Item("序號").ToString = EdtSEQ.Text) Then
                            Exit For
                        End If
                    End If
                    iRow += 1
                Next
                ' iRow is a table row index, not a view index.
                Call Call_TxtToTableRows(iRow)
            End If
            '檢查日期,要使用MyDataView再去檢查
            sCheckMsg = CheckDate()
            If sCheckMsg.Equals("") Then
                If DataStatus = DataType.Insert Then
                    DataStatusName = "Ins"
                ElseIf DataStatus = DataType.Updata Then
                    DataStatusName = "Upd"
                End If
                sDataFileName = cWorkLib.GetDataFileName(WorkCASENO)
                ' The grid's current row index is passed with the whole view. For an insert this
                ' is the blank row selected in BtnIns_Click.
                cWorkLib.setCLSWORKINDEXKEY_JsonAndToZip(MyDataView, DataGridView1.CurrentRow.Index, sDataFileName, WorkUSERID_Name, edtKIND.SelectedIndex, cmbPAS.SelectedIndex)
                cWorkLib.SetJsonDataParam2("getCLSWORKINDEXKEY_IUD", sDataFileName, WorkCASENO, sstatus, smsg)
                If sstatus.Equals("Y") Then
                    ' Save is set before the re-query so the bindings move to the new view. The
                    ' grid is enabled again and NowRowC is reselected afterwards.
                    DataStatus = DataType.Save
                    SetInsEnabled(False, Color.Silver)
                    SetButton()
                    DataGridView1.Enabled = True
                    DataGridView1.Refresh()
                    cQueryCLSWORKINDEXKEY.ClearDataGrid(DataGridView1)       '將該作用的dataGrid rows清空
                    '重新執行一次查詢
                    GetQueryDataToDataGridView()
                    Try
                        DataGridView1.Rows(NowRowC).Selected = True
                        DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(0)
                    Catch ex As Exception
                    End Try
                    MessageBox.Show("已儲存成功!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Else
                    MessageBox.Show("錯誤訊息 : " + smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk) '發生錯誤
                End If
            Else
                MessageBox.Show("儲存時發生問題: " + sCheckMsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk) '發生錯誤
            End If
        End If
    End Sub

    ''' <summary>
    ''' Looks up permit details from the service using year, permit kind, permit number and area. It
    ''' runs only in the Insert and Updata states, and only when all four are present. The kind
    ''' indexes 0, 1 and 2 are sent as "1", "2" and "4"; any other index leaves the kind empty, so
    ''' the user is asked to fill the fields. The reply replaces the date and description boxes only
    ''' after the user confirms.
    ''' </summary>
    Public Sub CheckWork_SENDED()
        Try
            Dim SDATA As String = ""   '接收回傳資料
            Dim work_kind As String = ""
            If edtKIND.SelectedIndex.Equals(0) Then
                work_kind = "1"
            ElseIf edtKIND.SelectedIndex.Equals(1) Then
                work_kind = "2"
            ElseIf edtKIND.SelectedIndex.Equals(2) Then
                work_kind = "4"
            End If
            Dim myText As String = ""
            If DataStatus = DataType.Insert Or DataStatus = DataType.Updata Then '只有在新增跟修改會去跑動畫
                Try
                    ' A combo with no selected value throws here. The Catch treats that the same
                    ' as a blank value.
                    If Not cmbPAS.SelectedValue.Equals("") Then
                        myText = CStr(cmbPAS.SelectedValue)
                    Else
                        myText = ""
                    End If
                Catch ex As Exception
                    myText = ""
                End Try

                If work_kind.Equals("") Or EdtYYY.Text.Equals("") Or EdtNO1.Text.Equals("") Or myText.Equals("") Then
                    MessageBox.Show("請輸入執照相關欄位值!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk) '發生錯誤
                    EdtYYY.Focus()
                Else
                    ' For example, area value "2" sends unit code "J10" from getCmbPASNO and that
                    ' area's service URL from getCmbPAS.
                    SDATA = cWorkLib.SetJsonDataParam5Result("getOracleBM_BASE", EdtYYY.Text, work_kind, EdtNO1.Text, _
                                                            getCmbPASNO(CInt(cmbPAS.SelectedValue)), getCmbPAS(cmbPAS.SelectedValue), sstatus, smsg)
                    If Not SDATA.Equals("") Then
                        If MessageBox.Show("是否是否取代原先所登打的資料?", "建築執照號碼", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.Yes Then
                            ' For area "7" the reply is comma-separated: start date, planned
                            ' completion, actual completion, then the description. For other areas
                            ' the whole reply becomes the description. A reply with fewer than
                            ' four fields throws at the missing index and ends in the outer Catch.
                            If cmbPAS.SelectedValue.Equals("7") Then
                                Dim words As String() = SDATA.Split(New Char() {","c})
                                If words.Count > 0 Then
                                    '建築物開工日期 [0]
                                    If IsDBNull(words(0)) Then
                                        edtcommence_date.Text = ""
                                    Else
                                        ' These comparisons are case-sensitive. The first field is
                                        ' blanked only for the text "NULL", and the other fields
                                        ' only for "null".
                                        If words(0).Equals("NULL") Then
                                            edtcommence_date.Text = ""
                                        Else
                                            edtcommence_date.Text = words(0)
                                        End If
                                    End If
                                    edtcommence_date.Focus()
                                    '預定竣工日期 [1]
                                    If IsDBNull(words(1)) Then
                                        edtpre_complete_date.Text = ""
                                    Else
                                        If words(1).Equals("null") Then
                                            edtpre_complete_date.Text = ""
                                        Else
                                            edtpre_complete_date.Text = words(1)
                                        End If
                                    End If
                                    edtpre_complete_date.Focus()
                                    '實際竣工日期 [2]
                                    If IsDBNull(words(2)) Then
                                        edtCOMPLETE_DATE.Text = ""
                                    Else
                                        If words(2).Equals("null") Then
                                            edtCOMPLETE_DATE.Text = ""
                                        Else
                                            edtCOMPLETE_DATE.Text = words(2)
                                        End If
                                    End If
                                    edtCOMPLETE_DATE.Focus()
                                    '工程地點資料 [3]
                                    edtLICENSE_DESC.Enabled = True
                                    If IsDBNull(words(3)) Then
                                        edtLICENSE_DESC.Text = ""
                                    Else
                                        If words(3).Equals("null") Then
                                            edtLICENSE_DESC.Text = ""
                                        Else
                                            edtLICENSE_DESC.Text = words(3)
                                        End If
                                    End If
                                    edtLICENSE_DESC.Focus()
                                    edtLICENSE_DESC.Enabled = False
                                    edtcommence_date.Focus()
                                End If
                            Else
                                edtCOMPLETE_DATE.Focus()
                                edtLICENSE_DESC.Enabled = True
                                edtLICENSE_DESC.Text = SDATA
                                edtLICENSE_DESC.Focus()
                                edtLICENSE_DESC.Enabled = False
                                edtcommence_date.Focus()
                            End If
                        End If
                    Else
                        ' An empty reply clears the description and all three dates, using the
                        ' same focus steps as above.
                        edtLICENSE_DESC.Enabled = True
                        edtLICENSE_DESC.Text = ""             '執照字號表示用
                        edtLICENSE_DESC.Focus()
                        edtLICENSE_DESC.Enabled = False
                        edtcommence_date.Text = ""              '開工日期表示用
                        edtcommence_date.Focus()
                        edtpre_complete_date.Text = ""           '預定竣工日期表示用
                        edtpre_complete_date.Focus()
                        edtCOMPLETE_DATE.Text = ""      '實際竣工日期表示用
                        edtCOMPLETE_DATE.Focus()
                        edtcommence_date.Focus()
                    End If
                End If
            End If
        Catch ex As Exception                                              '錯誤訊息顯示
            MessageBox.Show("儲存時發生問題: " + ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk) '發生錯誤
        End Try
    End Sub

    ''' <summary>
    ''' Every time the permit-number box loses focus, a lookup is attempted and focus moves to the
    ''' start date. Outside the Insert and Updata states, CheckWork_SENDED does nothing.
    ''' </summary>
    Private Sub EdtNO1_LostFocus(sender As Object, e As EventArgs) Handles EdtNO1.LostFocus
        CheckWork_SENDED()
        edtcommence_date.Focus()
    End Sub

    ''' <summary>
    ''' Only area "7" can query the use permit. Its reply puts the description in field 0 and the
    ''' key in field 1, and they fill edtUSE_LICENSE_DESC and edtUSE_INDEX_KEY. For other areas the
    ''' user is told to type them. The kind index is mapped to "1", "2" or "4" as in
    ''' CheckWork_SENDED.
    ''' </summary>
    Public Sub GetWork_KIND3()
        Try
            If cmbPAS.SelectedValue.Equals("7") Then
                Dim SDATA As String = ""   '接收回傳資料
                Dim work_kind As String = ""
                If edtKIND.SelectedIndex.Equals(0) Then
                    work_kind = "1"
                ElseIf edtKIND.SelectedIndex.Equals(1) Then
                    work_kind = "2"
                ElseIf edtKIND.SelectedIndex.Equals(2) Then
                    work_kind = "4"
                End If
                SDATA = cWorkLib.SetJsonDataParam3Result("getOracleBM_BASE_KIND3", EdtYYY.Text, work_kind, EdtNO1.Text, sstatus, smsg)
                ' Splitting an empty reply gives one empty element. The empty check below keeps
                ' that from reaching the boxes.
                Dim words As String() = SDATA.Split(New Char() {","c})
                If Not SDATA.Equals("") Then
                    If words.Count > 0 Then
                        '使用執照中文 [0]
                        If IsDBNull(words(0)) Then
                            edtUSE_LICENSE_DESC.Text = ""
                        Else
                            If words(0).Equals("NULL") Then
                                edtUSE_LICENSE_DESC.Text = ""
                            Else
                                edtUSE_LICENSE_DESC.Text = words(0)
                            End If
                        End If
                        '使用執照 [1]
                        If IsDBNull(words(1)) Then
                            edtUSE_INDEX_KEY.Text = ""
                        Else
                            If words(1).Equals("null") Then
                                edtUSE_INDEX_KEY.Text = ""
                            Else
                                edtUSE_INDEX_KEY.Text = words(1)
                            End If
                        End If
                    End If
                End If

            Else
                MessageBox.Show("非桃園市無法取得使用執照,請自行登打使用執照資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk) '發生錯誤
                edtUSE_LICENSE_DESC.Focus()
            End If
        Catch ex As Exception                                              '錯誤訊息顯示
            MessageBox.Show("儲存時發生問題: " + ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Asterisk) '發生錯誤
        End Try

    End Sub
    ''' <summary>
    ''' SetButton enables this button only in the update state, so the lookup fills the boxes of the
    ''' row being edited.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        GetWork_KIND3()
        edtUSE_LICENSE_DESC.Focus()
    End Sub

    ''' <summary>
    ''' Builds the 37 area choices, values "0" to "36". Row n always has value "n", which lets
    ''' Call_TxtToTableRows store SelectedIndex in place of the value.
    ''' </summary>
    Public Sub getCmbPAS(ByRef cmbPAS As ComboBox)
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("縣市別", System.Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("value", System.Type.GetType("System.String")))
        For i As Integer = 0 To 36
            dt.Rows.Add(dt.NewRow)
        Next
        dt.Rows(0).Item(0) = "0-台北市"
        dt.Rows(0).Item(1) = "0"
        dt.Rows(1).Item(0) = "1-高雄市"
        dt.Rows(1).Item(1) = "1"

        dt.Rows(2).Item(0) = "2-連江縣"
        dt.Rows(2).Item(1) = "2"
        dt.Rows(3).Item(0) = "3-金門縣"
        dt.Rows(3).Item(1) = "3"
        dt.Rows(4).Item(0) = "4-基隆市"
        dt.Rows(4).Item(1) = "4"
        dt.Rows(5).Item(0) = "5-宜蘭縣"
        dt.Rows(5).Item(1) = "5"
        dt.Rows(6).Item(0) = "6-新北市"
        dt.Rows(6).Item(1) = "6"
        dt.Rows(7).Item(0) = "7-桃園市"
        dt.Rows(7).Item(1) = "7"
        dt.Rows(8).Item(0) = "8-新竹市"
        dt.Rows(8).Item(1) = "8"
        dt.Rows(9).Item(0) = "9-新竹縣"
        dt.Rows(9).Item(1) = "9"
        dt.Rows(10).Item(0) = "10-苗栗縣"
        dt.Rows(10).Item(1) = "10"
        dt.Rows(11).Item(0) = "11-台中市"
        dt.Rows(11).Item(1) = "11"
        dt.Rows(12).Item(0) = "12-彰化縣"
        dt.Rows(12).Item(1) = "12"
        dt.Rows(13).Item(0) = "13-南投縣"
        dt.Rows(13).Item(1) = "13"
        dt.Rows(14).Item(0) = "14-雲林縣"
        dt.Rows(14).Item(1) = "14"
        dt.Rows(15).Item(0) = "15-嘉義市"
        dt.Rows(15).Item(1) = "15"
        dt.Rows(16).Item(0) = "16-嘉義縣"
        dt.Rows(16).Item(1) = "16"
        dt.Rows(17).Item(0) = "17-台南市"
        dt.Rows(17).Item(1) = "17"
        dt.Rows(18).Item(0) = "18-屏東縣"
        dt.Rows(18).Item(1) = "18"
        dt.Rows(19).Item(0) = "19-花蓮縣"
        dt.Rows(19).Item(1) = "19"
        dt.Rows(20).Item(0) = "20-台東縣"
        dt.Rows(20).Item(1) = "20"
        dt.Rows(21).Item(0) = "21-澎湖縣"
        dt.Rows(21).Item(1) = "21"
        dt.Rows(22).Item(0) = "22-玉山國家公園"
        dt.Rows(22).Item(1) = "22"
        dt.Rows(23).Item(0) = "23-陽明山國家公園"
        dt.Rows(23).Item(1) = "23"
        dt.Rows(24).Item(0) = "24-雪霸國家公園"
        dt.Rows(24).Item(1) = "24"
        dt.Rows(25).Item(0) = "25-金門國家公園"
        dt.Rows(25).Item(1) = "25"
        dt.Rows(26).Item(0) = "26-墾丁國家公園"
        dt.Rows(26).Item(1) = "26"
        dt.Rows(27).Item(0) = "27-太魯閣國家公園"
        dt.Rows(27).Item(1) = "27"
        dt.Rows(28).Item(0) = "28-台江國家公園"
        dt.Rows(28).Item(1) = "28"
        dt.Rows(29).Item(0) = "29-海洋國家公園"
        dt.Rows(29).Item(1) = "29"
        dt.Rows(30).Item(0) = "30-新竹科學園區"
        dt.Rows(30).Item(1) = "30"
        dt.Rows(31).Item(0) = "31-中部科學園區"
        dt.Rows(31).Item(1) = "31"
        dt.Rows(32).Item(0) = "32-南部科學園區"
        dt.Rows(32).Item(1) = "32"
        dt.Rows(33).Item(0) = "33-屏東農科園區"
        dt.Rows(33).Item(1) = "33"
        dt.Rows(34).Item(0) = "34-國道高速公路局"
        dt.Rows(34).Item(1) = "34"
        dt.Rows(35).Item(0) = "35-經濟部加工出口區"
        dt.Rows(35).Item(1) = "35"
        dt.Rows(36).Item(0) = "36-臺北水源特定區"
        dt.Rows(36).Item(1) = "36"
        cmbPAS.DataSource = dt
        cmbPAS.DisplayMember = "縣市別"
        cmbPAS.ValueMember = "value"

    End Sub
    ''' <summary>
    ''' Maps an area value to its building-management host and wraps the host in a fixed http
    ''' service path. Several areas share a host. A value outside "0" to "36" gives an empty host,
    ''' but the path is still built.
    ''' </summary>
    Public Function getCmbPAS(ByVal cmbPAS As String) As String
        Dim sValue As String = ""
        If cmbPAS = "0" Then
            sValue = "163.29.37.234"
        ElseIf cmbPAS = "1" Then
            sValue = "163.29.241.127"
        ElseIf cmbPAS = "2" Then
            sValue = "cpabm.cpami.gov.tw"          '連江縣
        ElseIf cmbPAS = "3" Then
            sValue = "build.kinmen.gov.tw"        '金門縣
        ElseIf cmbPAS = "4" Then
            sValue = "master.klcg.gov.tw"         '基隆市
        ElseIf cmbPAS = "5" Then
            sValue = "building.e-land.gov.tw"   '宜蘭縣
        ElseIf cmbPAS = "6" Then
            sValue = "building-apply.publicwork.ntpc.gov.tw" '新北市
        ElseIf cmbPAS = "7" Then
            sValue = "163.29.253.150"   '桃園市
        ElseIf cmbPAS = "8" Then
            sValue = "build.hccg.gov.tw"   '新竹市
        ElseIf cmbPAS = "9" Then
            sValue = "163.29.185.164"   '新竹縣
        ElseIf cmbPAS = "10" Then
            sValue = "163.29.206.13"   '苗栗縣
        ElseIf cmbPAS = "11" Then
            sValue = "210.69.115.47"   '台中市
        ElseIf cmbPAS = "12" Then
            sValue = "210.69.54.179"   '彰化縣
        ElseIf cmbPAS = "13" Then
            sValue = "build.nantou.gov.tw:8080"   '南投縣
        ElseIf cmbPAS = "14" Then
            sValue = "build.yunlin.gov.tw"   '雲林縣
        ElseIf cmbPAS = "15" Then
            sValue = "163.29.100.51"   '嘉義市
        ElseIf cmbPAS = "16" Then
            sValue = "ga.cyhg.gov.tw"   '嘉義縣
        ElseIf cmbPAS = "17" Then
            sValue = "210.69.40.24"   '台南市
        ElseIf cmbPAS = "18" Then
            sValue = "cpamiuser.pthg.gov.tw"   '屏東縣
        ElseIf cmbPAS = "19" Then
            sValue = "210.69.167.15"   '花蓮縣
        ElseIf cmbPAS = "20" Then
            sValue = "build.taitung.gov.tw"   '臺東縣
        ElseIf cmbPAS = "21" Then
            sValue = "building.penghu.gov.tw"   '澎湖縣
        ElseIf cmbPAS = "22" Then
            sValue = "cpabm.cpami.gov.tw"   '玉山國家公園
        ElseIf cmbPAS = "23" Then
            sValue = "building.ymsnp.gov.tw"   '陽明山國家公園
        ElseIf cmbPAS = "24" Then
            sValue = "cpabm.cpami.gov.tw"   '雪霸國家公園
        ElseIf cmbPAS = "25" Then
            sValue = "cpabm.cpami.gov.tw"   '金門國家公園
        ElseIf cmbPAS = "26" Then
            sValue = "cpabm.cpami.gov.tw"   '墾丁國家公園
        ElseIf cmbPAS = "27" Then
            sValue = "building.taroko.gov.tw"   '太魯閣國家公園
        ElseIf cmbPAS = "28" Then
            sValue = "cpabm.cpami.gov.tw"   '台江國家公園
        ElseIf cmbPAS = "29" Then
            sValue = "cpabm.cpami.gov.tw"   '海洋國家公園
        ElseIf cmbPAS = "30" Then
            sValue = "build.sipa.gov.tw"   '新竹科學園區
        ElseIf cmbPAS = "31" Then
            sValue = "build.sipa.gov.tw"   '中部科學園區
        ElseIf cmbPAS = "32" Then
            sValue = "210.66.237.60"   '南部科學園區
        ElseIf cmbPAS = "33" Then
            sValue = "bms.pabp.gov.tw"   '屏東農科園區
        ElseIf cmbPAS = "34" Then
            sValue = "210.69.213.21"   '國道高速公路局
        ElseIf cmbPAS = "35" Then
            sValue = "163.29.43.96"   '經濟部加工出口區
        ElseIf cmbPAS = "36" Then
            sValue = "210.69.129.127"   '台北水源特定區
        Else
            sValue = ""
        End If
        Return "http://" + sValue + "/" + "DecNetWorkWebService" + "/" + "services" + "/" + "LicenseDAO"
    End Function
    '傳入縣市別分割取得建管單位代碼
    '傳入  cmbPAS 縣市別
    '回傳  sCNo    建管單位代碼
    Public Function getCmbPASNO(ByVal cmbPAS As Integer) As String
        Dim sCNo As String = "I40"
        If cmbPAS = 0 Then sCNo = "G00"       '台北市建管
        If cmbPAS = 1 Then sCNo = "H00"       '高雄市建管
        If cmbPAS = 2 Then sCNo = "J10"       '連江縣建管
        If cmbPAS = 3 Then                    '金門縣建管
            sCNo = "J20"
        End If
        If cmbPAS = 4 Then                     '基隆市建管
            sCNo = "I10"
        End If
        If cmbPAS = 5 Then                     '宜蘭縣建管
            sCNo = "I20"
        End If
        If cmbPAS = 6 Then                     '新北市建管
            sCNo = "I30"
        End If
        If cmbPAS = 7 Then                     '桃園市建管
            sCNo = "I40"
        End If
        If cmbPAS = 8 Then                     '新竹市建管
            sCNo = "I50"
        End If
        If cmbPAS = 9 Then                     '新竹縣建管
            sCNo = "I60"
        End If
        If cmbPAS = 10 Then                    '苗栗縣建管
            sCNo = "I70"
        End If
        If cmbPAS = 11 Then                    '台中市建管
            sCNo = "I80"
        End If
        If cmbPAS = 12 Then                     '彰化縣建管
            sCNo = "IA0"
        End If
        If cmbPAS = 13 Then                     '南投縣建管
            sCNo = "IB0"
        End If
        If cmbPAS = 14 Then                     '雲林縣建管
            sCNo = "IC0"
        End If
        If cmbPAS = 15 Then                     '嘉義市建管
            sCNo = "ID0"
        End If
        If cmbPAS = 16 Then                     '嘉義縣建管
            sCNo = "IE0"
        End If
        If cmbPAS = 17 Then                     '台南市建管
            sCNo = "IF0"
        End If
        If cmbPAS = 18 Then                     '屏東縣建管
            sCNo = "II0"
        End If
        If cmbPAS = 19 Then                     '花蓮縣建管
            sCNo = "IJ0"
        End If
        If cmbPAS = 20 Then                     '台東縣建管
            sCNo = "IK0"
        End If
        If cmbPAS = 21 Then                     '澎湖縣建管
            sCNo = "IL0"
        End If
        If cmbPAS = 22 Then                     '玉山國家公園
            sCNo = "A10"
        End If
        If cmbPAS = 23 Then                     '陽明山國家公園
            sCNo = "A20"
        End If
        If cmbPAS = 24 Then                     '雪霸國家公園
            sCNo = "A30"
        End If
        If cmbPAS = 25 Then                     '金門國家公園
            sCNo = "A40"
        End If
        If cmbPAS = 26 Then                     '墾丁國家公園
            sCNo = "A50"
        End If
        If cmbPAS = 27 Then                     '太魯閣國家公園
            sCNo = "A60"
        End If
        If cmbPAS = 28 Then                     '台江國家公園
            sCNo = "A70"
        End If
        If cmbPAS = 29 Then                     '海洋國家公園
            sCNo = "A80"
        End If
        If cmbPAS = 30 Then                     '新竹科學園區
            sCNo = "B10"
        End If
        If cmbPAS = 31 Then                     '中部科學園區
            sCNo = "B20"
        End If
        If cmbPAS = 32 Then                     '南部科學園區
            sCNo = "B30"
        End If
        If cmbPAS = 33 Then                     '屏東農科園區
            sCNo = "B40"
        End If
        If cmbPAS = 34 Then                     '國道高速公路局
            sCNo = "C10"
        End If
        If cmbPAS = 35 Then                     ' 經濟部加工出口區
            sCNo = "C20"
        End If
        If cmbPAS = 36 Then                     '臺北水源特定區
            sCNo = "C30"
        End If
        Return sCNo
    End Function
    ''' <summary>
    ''' Three kinds with values equal to their row index. CheckWork_SENDED and GetWork_KIND3 send
    ''' indexes 0, 1 and 2 to the service as "1", "2" and "4".
    ''' </summary>
    Public Sub getKIND(ByRef cmbKIND As ComboBox)
        Dim dt As New DataTable
        dt.Columns.Add(New DataColumn("執照類別", System.Type.GetType("System.String")))
        dt.Columns.Add(New DataColumn("value", System.Type.GetType("System.String")))
        For i As Integer = 0 To 2
            dt.Rows.Add(dt.NewRow)
        Next
        dt.Rows(0).Item(0) = "0-建造"
        dt.Rows(0).Item(1) = "0"
        dt.Rows(1).Item(0) = "1-雜項"
        dt.Rows(1).Item(1) = "1"
        dt.Rows(2).Item(0) = "2-拆除"
        dt.Rows(2).Item(1) = "2"
        cmbKIND.DataSource = dt
        cmbKIND.DisplayMember = "執照類別"
        cmbKIND.ValueMember = "value"
    End Sub

    ''' <summary>
    ''' The combos get their lists first, because the insert step reads them. BtnIns_Click then adds
    ''' a blank row and ButClear_Click re-queries, discarding it. The form ends in the Clear state
    ''' with locked boxes and bindings on a fresh view. When WorkSENDED does not start with "0", the
    ''' insert step shows its message instead, and the clear step still runs.
    ''' </summary>
    Private Sub frmIndexkey_Shown(sender As Object, e As EventArgs) Handles MyBase.Shown
        getCmbPAS(cmbPAS)
        getKIND(edtKIND)
        BtnIns_Click(sender, e)
        ButClear_Click(sender, e)
    End Sub

End Class
