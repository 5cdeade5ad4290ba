' Loads a saved JSON reply of project cases from TempQueryDownload and shows it in a DataGridView
' with a tick column, amounts and a completion status. CallWebServices_CLSWork_T reads the file
' with ReadTextTemp and builds the eleven-column schema with SetDataGridPrivate_CLSWork_T.
' SetJOSNDataGrid_CLSWork_T then adds one row per array element, computing 結款金額 and ticking rows
' by SIGN_DATE. The table's default view is bound, and the generated columns are then styled and
' locked by index. The schema order, the positional Rows.Add and the indexes in both styling
' methods must change together.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class QueryDECLARE
    ''' <summary>
    ''' The caller appends TempQueryDownload\ and then the file name plus ".txt" to this startup
    ''' folder.
    ''' </summary>
    Dim SystemPath As String = Application.StartupPath()

    ''' <summary>
    ''' Binds an empty table with the full schema, so the grid shows headers and no rows. The width
    ''' and read-only settings are not applied on this path.
    ''' </summary>
    Public Sub ClearDataGrid(ByRef DataGrid As DataGridView)
        '欄位
        Dim MyTable As New DataTable
        '顯示畫面
        Dim MyDataView As New DataView
        SetDataGridPrivate_CLSWork_T(MyTable)
        MyDataView = MyTable.DefaultView
        DataGrid.DataSource = MyDataView
    End Sub

    Public Function ReadTextTemp(sPathName As String)
        Dim sValueTemp As String = ""
        ' Joins every line with no separator. A missing file throws from FileMode.Open, and the
        ' caller's Catch reports it.
        Dim objFs As New IO.FileStream(sPathName, IO.FileMode.Open)
        Dim MyTextFile As New IO.StreamReader(objFs, System.Text.Encoding.Default)
        Do While MyTextFile.Peek() > -1
            sValueTemp += MyTextFile.ReadLine
        Loop
        MyTextFile.Close()
        Return sValueTemp
    End Function

    Public Function CallWebServices_CLSWork_T(ByRef DataGrid As DataGridView, sFileName As String) As DataView
        Try
            Dim sFilePath As String = SystemPath & "\TempQueryDownload\"

            Dim sJSONReturn As String = ReadTextTemp(sFilePath & sFileName & ".txt")

            ' A reply whose top level is not a JSON array cannot be assigned to the JArray and
            ' ends in the Catch.
            Dim Ja As JArray = JsonConvert.DeserializeObject(sJSONReturn)

            '欄位
            Dim MyTable As New DataTable
            '顯示畫面
            Dim MyDataView As New DataView
            SetDataGridPrivate_CLSWork_T(MyTable)
            '放資料
            SetJOSNDataGrid_CLSWork_T(Ja, MyTable, DataGrid)
            '轉資料給畫面
            MyDataView = MyTable.DefaultView
            ' The grid generates its columns when DataSource is set, so the width and read-only
            ' calls that index those columns must follow this line.
            DataGrid.DataSource = MyDataView
            SetDataGridWidth_CLSWork_T(DataGrid)
            SetDataGridVisible_CLSWork_T(DataGrid)

            Return MyDataView
        Catch ex As Exception
            ' No Return follows the message, so on any failure the caller receives Nothing.
            MessageBox.Show(ex.Message)
        End Try
    End Function

    Public Sub SetDataGridPrivate_CLSWork_T(ByRef MyTable As DataTable)
        '定義欄位
        Dim column As DataColumn = New DataColumn
        '--------------------資料集--------------------  
        '案件資料
        '勾選欄
        column.DataType = Type.GetType("System.Boolean")
        ' Because the type is Boolean, the grid generates a check-box column here, filled from the
        ' lock flag computed for each row.
        column.ColumnName = "勾選"
        MyTable.Columns.Add(column)

        '案件編號
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "案件編號"
        column.MaxLength = 20
        MyTable.Columns.Add(column)

        '工程名稱
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "工程名稱"
        column.MaxLength = 200
        MyTable.Columns.Add(column)

        '工程地點
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "工程地點"
        column.MaxLength = 100
        MyTable.Columns.Add(column)

        '契約金額
        column = New DataColumn
        column.DataType = Type.GetType("System.Double")
        column.ColumnName = "契約金額"
        MyTable.Columns.Add(column)

        '非屬營造業營業範圍之承攬金額
        column = New DataColumn
        column.DataType = Type.GetType("System.Double")
        column.ColumnName = "非屬營造業營業範圍之承攬金額"
        MyTable.Columns.Add(column)

        '轉交金額
        column = New DataColumn
        column.DataType = Type.GetType("System.Double")
        column.ColumnName = "轉交金額"
        MyTable.Columns.Add(column)

        '已估驗金額
        column = New DataColumn
        column.DataType = Type.GetType("System.Double")
        column.ColumnName = "已估驗金額"
        MyTable.Columns.Add(column)

        '結款金額
        column = New DataColumn
        column.DataType = Type.GetType("System.Double")
        column.ColumnName = "結款金額"
        ' Holds pNowMoney, which takes in the amount-change total MON_HIST_ALL. For example,
        ' 1,000,000 + 30,000 - 100,000 - 200,000 - 50,000 = 680,000.
        MyTable.Columns.Add(column)

        '異動次數
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        ' Despite its name, this column receives p_SEQNO from Rows.Add, and
        ' SetDataGridWidth_CLSWork_T hides it as column 9.
        column.ColumnName = "異動次數"
        column.MaxLength = 10
        MyTable.Columns.Add(column)

        '完工狀態
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "完工狀態"
        column.MaxLength = 20
        MyTable.Columns.Add(column)
    End Sub

    Public Sub SetJOSNDataGrid_CLSWork_T(JS As JArray, ByRef MyTable As DataTable, ByRef DataGrid As DataGridView)
        '變數
        Dim p_CASENO As String
        Dim p_SEQNO As String
        Dim p_USERID As String
        Dim p_CLSUNI As String
        Dim p_INDEX_KEY As String
        Dim p_LICENSE_DESC As String
        Dim p_WORKNAME As String
        Dim p_WORKAREA As String
        Dim p_MONEY_A As String
        Dim p_MONEY_B As String
        Dim p_MONEY_C As String
        Dim p_MONEY_D As String
        Dim p_NO1 As String
        Dim p_NO4 As String
        Dim p_COMMENCE_DATE As String
        Dim p_PRE_COMPLETE_DATE As String
        Dim p_COMPLETE_DATE As String
        Dim p_VALID_MONTH As String
        Dim p_SIGN_DATE As String
        Dim p_PRICE As String
        Dim p_USE_INDEX_KEY As String
        Dim p_USE_LICENSE_DESC As String
        Dim p_FINISHED As String
        Dim p_SENDED As String
        Dim p_Guid As String
        Dim p_MON_HIST_ALL As String
        Dim pNowMoney As String '實際金額

        Dim lock As Boolean = False

        ' Each element yields one row. Absent keys fall back to "" for text and "0" for amounts,
        ' so a record with missing fields still loads.
        For p_index = 0 To JS.Count - 1
            '案件編號
            If JS(p_index)("CASENO") IsNot Nothing Then
                p_CASENO = JS(p_index)("CASENO").ToString()
            Else
                p_CASENO = ""
            End If
            '序號
            If JS(p_index)("SEQNO") IsNot Nothing Then
                p_SEQNO = JS(p_index)("SEQNO").ToString()
            Else
                p_SEQNO = ""
            End If
            '使用者ID
            If JS(p_index)("USERID") IsNot Nothing Then
                p_USERID = JS(p_index)("USERID").ToString()
            Else
                p_USERID = ""
            End If
            '轉檔編號
            If JS(p_index)("CLSUNI") IsNot Nothing Then
                p_CLSUNI = JS(p_index)("CLSUNI").ToString()
            Else
                p_CLSUNI = ""
            End If
            'index key
            If JS(p_index)("INDEX_KEY") IsNot Nothing Then
                p_INDEX_KEY = JS(p_index)("INDEX_KEY").ToString()
            Else
                p_INDEX_KEY = ""
            End If
            '執照名稱
            If JS(p_index)("LICENSE_DESC") IsNot Nothing Then
                p_LICENSE_DESC = JS(p_index)("LICENSE_DESC").ToString()
            Else
                p_LICENSE_DESC = ""
            End If
            '工程名稱
            If JS(p_index)("WORKNAME") IsNot Nothing Then
                p_WORKNAME = JS(p_index)("WORKNAME").ToString()
            Else
                p_WORKNAME = ""
            End If
            '工程地點
            If JS(p_index)("WORKAREA") IsNot Nothing Then
                p_WORKAREA = JS(p_index)("WORKAREA").ToString()
            Else
                p_WORKAREA = ""
            End If
            '契約原金額
            If JS(p_index)("MONEY_A") IsNot Nothing AndAlso JS(p_index)("MONEY_A").ToString() <> "" Then
                ' The "0" defaults keep CDbl below from seeing a missing, null or empty amount. A
                ' key that is present but non-numeric still makes CDbl throw, which ends the whole
                ' load in the caller's Catch.
                p_MONEY_A = JS(p_index)("MONEY_A").ToString()
            Else
                p_MONEY_A = "0"
            End If
            '非屬營造業營業範圍之承攬
            If JS(p_index)("MONEY_B") IsNot Nothing AndAlso JS(p_index)("MONEY_B").ToString() <> "" Then
                p_MONEY_B = JS(p_index)("MONEY_B").ToString()
            Else
                p_MONEY_B = "0"
            End If
            '轉交金額
            If JS(p_index)("MONEY_C") IsNot Nothing AndAlso JS(p_index)("MONEY_C").ToString() <> "" Then
                p_MONEY_C = JS(p_index)("MONEY_C").ToString()
            Else
                p_MONEY_C = "0"
            End If
            '已估驗金額
            If JS(p_index)("MONEY_D") IsNot Nothing AndAlso JS(p_index)("MONEY_D").ToString() <> "" Then
                p_MONEY_D = JS(p_index)("MONEY_D").ToString()
            Else
                p_MONEY_D = "0"
            End If
            '甲方名稱
            If JS(p_index)("p01_NAME") IsNot Nothing Then
                p_NO1 = JS(p_index)("p01_NAME").ToString()
            Else
                p_NO1 = ""
            End If
            '丙方名稱
            If JS(p_index)("p04_NAME") IsNot Nothing Then
                p_NO4 = JS(p_index)("p04_NAME").ToString()
            Else
                p_NO4 = ""
            End If
            '開工日期
            If JS(p_index)("COMMENCE_DATE") IsNot Nothing Then
                p_COMMENCE_DATE = JS(p_index)("COMMENCE_DATE").ToString()
            Else
                p_COMMENCE_DATE = ""
            End If
            '預定竣工日
            If JS(p_index)("PRE_COMPLETE_DATE") IsNot Nothing Then
                p_PRE_COMPLETE_DATE = JS(p_index)("PRE_COMPLETE_DATE").ToString()
            Else
                p_PRE_COMPLETE_DATE = ""
            End If
            '實際竣工日
            If JS(p_index)("COMPLETE_DATE") IsNot Nothing Then
                p_COMPLETE_DATE = JS(p_index)("COMPLETE_DATE").ToString()
            Else
                p_COMPLETE_DATE = ""
            End If
            '有效年月
            If JS(p_index)("VALID_MONTH") IsNot Nothing Then
                p_VALID_MONTH = JS(p_index)("VALID_MONTH").ToString()
            Else
                p_VALID_MONTH = ""
            End If
            '簽約日期
            If JS(p_index)("SIGN_DATE") IsNot Nothing Then
                p_SIGN_DATE = JS(p_index)("SIGN_DATE").ToString()
            Else
                p_SIGN_DATE = ""
            End If
            '總價
            If JS(p_index)("PRICE") IsNot Nothing Then
                p_PRICE = JS(p_index)("PRICE").ToString()
            Else
                p_PRICE = "0"
            End If
            '使用執照index key
            If JS(p_index)("USE_INDEX_KEY") IsNot Nothing Then
                p_USE_INDEX_KEY = JS(p_index)("USE_INDEX_KEY").ToString()
            Else
                p_USE_INDEX_KEY = ""
            End If
            '使用執照名稱
            If JS(p_index)("USE_LICENSE_DESC") IsNot Nothing Then
                p_USE_LICENSE_DESC = JS(p_index)("USE_LICENSE_DESC").ToString()
            Else
                p_USE_LICENSE_DESC = ""
            End If
            '完工狀態
            If JS(p_index)("FINISHED") IsNot Nothing Then
                ' Codes "0" to "3" get a label. Any other present value, such as "5" or the empty
                ' text of a JSON null, is shown as it is, while a missing key counts as 0-施工中.
                If JS(p_index)("FINISHED").ToString() = "0" Then
                    p_FINISHED = "0-施工中"
                ElseIf JS(p_index)("FINISHED").ToString() = "1" Then
                    p_FINISHED = "1-竣工(未註記)"
                ElseIf JS(p_index)("FINISHED").ToString() = "2" Then
                    p_FINISHED = "2-竣工(已註記)"
                ElseIf JS(p_index)("FINISHED").ToString() = "3" Then
                    p_FINISHED = "3-終止工程"
                Else
                    p_FINISHED = JS(p_index)("FINISHED").ToString()
                End If
            Else
                p_FINISHED = "0-施工中"
            End If
            '送件狀態
            If JS(p_index)("SENDED") IsNot Nothing Then
                If JS(p_index)("SENDED").ToString() = "0" Then
                    p_SENDED = "0-未送件"
                ElseIf JS(p_index)("SENDED").ToString() = "1" Then
                    p_SENDED = "1-送件中"
                Else
                    p_SENDED = "2-已鎖定"
                End If
            Else
                p_SENDED = "0-未送件"
            End If
            'guid
            If JS(p_index)("Guid") IsNot Nothing Then
                p_Guid = JS(p_index)("Guid").ToString()
            Else
                p_Guid = ""
            End If
            '金額異動資料集加總
            If JS(p_index)("MON_HIST_ALL") IsNot Nothing AndAlso JS(p_index)("MON_HIST_ALL").ToString() <> "" Then
                p_MON_HIST_ALL = JS(p_index)("MON_HIST_ALL").ToString()
            Else
                p_MON_HIST_ALL = "0"
            End If

            '實際金額
            pNowMoney = CDbl(p_MONEY_A) + CDbl(p_MON_HIST_ALL) - CDbl(p_MONEY_B) - CDbl(p_MONEY_C) - CDbl(p_MONEY_D)
            '簽約日期-今年05/31
            Dim P_DATE As String
            ' Subtracts 1911 from the current year and appends "0531" to build the cutoff string.
            ' For a year of 2025 this gives 114 & "0531" = "1140531". The value is rebuilt on each
            ' pass but is the same for every row.
            P_DATE = DateTime.Now.Year - 1911 & "0531"
            ' Every branch assigns lock, so no row inherits the previous row's value. A missing,
            ' null or empty SIGN_DATE leaves the box unticked.
            If p_SIGN_DATE <> "" Then
                ' Both sides are strings, so this compares character by character. "1130415" <=
                ' "1140531" is True and ticks the row, while "1140601" is False. The result
                ' follows date order only when SIGN_DATE has the same seven-digit form as P_DATE.
                If JS(p_index)("SIGN_DATE").ToString() <= P_DATE Then
                    lock = True
                Else
                    lock = False
                End If

            Else

                lock = False

            End If

            '資料集
            MyTable.Rows.Add(lock, p_CASENO, p_WORKNAME, p_WORKAREA, p_MONEY_A, p_MONEY_B, p_MONEY_C, p_MONEY_D, pNowMoney, p_SEQNO, p_FINISHED)

        Next


    End Sub

    Public Sub SetDataGridWidth_CLSWork_T(ByRef DataGrid As DataGridView)
        '定格
        '勾選
        DataGrid.Columns(0).Width = 40
        ' Columns are addressed by index, so every setting here depends on the order created in
        ' SetDataGridPrivate_CLSWork_T.
        DataGrid.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        '案件編號
        DataGrid.Columns(1).Width = 120
        DataGrid.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        '工程名稱
        DataGrid.Columns(2).Width = 300
        DataGrid.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        '工程地點
        DataGrid.Columns(3).Width = 120
        DataGrid.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
        '契約金額
        DataGrid.Columns(4).Width = 120
        DataGrid.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' "#,0" shows the Double with thousands separators and no decimals, so 680000 appears as
        ' 680,000 and 1234.5 as 1,235.
        DataGrid.Columns(4).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(4).SortMode = DataGridViewColumnSortMode.NotSortable
        '非屬營造業營業範圍之承攬金額
        DataGrid.Columns(5).Width = 220
        DataGrid.Columns(5).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGrid.Columns(5).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable
        '轉交金額
        DataGrid.Columns(6).Width = 120
        DataGrid.Columns(6).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGrid.Columns(6).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(6).SortMode = DataGridViewColumnSortMode.NotSortable
        '已估驗金額
        DataGrid.Columns(7).Width = 120
        DataGrid.Columns(7).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGrid.Columns(7).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(7).SortMode = DataGridViewColumnSortMode.NotSortable
        '結款金額
        DataGrid.Columns(8).Width = 120
        DataGrid.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGrid.Columns(8).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(8).SortMode = DataGridViewColumnSortMode.NotSortable

        '序號
        DataGrid.Columns(9).Visible = False
        DataGrid.Columns(9).SortMode = DataGridViewColumnSortMode.NotSortable
        '完工狀態
        DataGrid.Columns(10).SortMode = DataGridViewColumnSortMode.NotSortable


    End Sub

    Public Sub SetDataGridVisible_CLSWork_T(ByRef DataGrid As DataGridView)
        '唯獨不可改
        For P_s = 0 To 10
            If P_s = 0 Then
                DataGrid.Columns(P_s).ReadOnly = True
            Else
                DataGrid.Columns(P_s).ReadOnly = True
            End If
        Next
    End Sub
End Class
