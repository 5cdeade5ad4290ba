' Loads one saved JSON reply from a text file in the program's TempQueryDownload folder and shows
' it as amount-change rows in a DataGridView. CallWebServices_CLSMON_HIST reads the file with
' ReadTextTemp and builds an empty four-column table with SetDataGridPrivate_CLSMON_HIST. It fills
' that table from the JSON array with SetJOSNDataGrid_CLSMON_HIST, binds the table's default view
' to the grid, and only then styles the grid columns by position. ClearDataGrid binds the same
' schema with no rows. Both the positional Rows.Add and the index-based styling depend on the
' column order set by the schema.
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class QueryCLSMON_HIST
    ''' <summary>
    ''' The caller appends TempQueryDownload\ to this folder, so a file name "abc" is read from
    ''' &lt;startup&gt;\TempQueryDownload\abc.txt.
    ''' </summary>
    Dim SystemPath As String = Application.StartupPath()

    Public Sub ClearDataGrid(ByRef DataGrid As DataGridView)
        '欄位
        Dim MyTable As New DataTable
        '顯示畫面
        Dim MyDataView As New DataView
        SetDataGridPrivate_CLSMON_HIST(MyTable)
        MyDataView = MyTable.DefaultView
        DataGrid.DataSource = MyDataView
    End Sub

    ''' <summary>
    ''' Lines are joined with no separator, which keeps JSON readable because line breaks between
    ''' tokens are only whitespace. FileMode.Open throws when the file is missing, and the caller's
    ''' Catch shows that message.
    ''' </summary>
    Public Function ReadTextTemp(sPathName As String)
        Dim sValueTemp As String = ""
        Dim objFs As New IO.FileStream(sPathName, IO.FileMode.Open)
        Dim MyTextFile As New IO.StreamReader(objFs, System.Text.Encoding.Default)
        Do While MyTextFile.Peek() > -1
            sValueTemp += MyTextFile.ReadLine
        Loop
        MyTextFile.Close()
        Return sValueTemp
    End Function

    Public Function CallWebServices_CLSMON_HIST(ByRef DataGrid As DataGridView, sFileName As String) As DataView
        Try
            Dim sFilePath As String = SystemPath & "\TempQueryDownload\"

            Dim sJSONReturn As String = ReadTextTemp(sFilePath & sFileName & ".txt")

            ' The result is assigned to a JArray, so a reply whose top level is not an array fails
            ' here and ends in the Catch.
            Dim Ja As JArray = JsonConvert.DeserializeObject(sJSONReturn)

            '欄位
            Dim MyTable As New DataTable
            '顯示畫面
            Dim MyDataView As New DataView
            SetDataGridPrivate_CLSMON_HIST(MyTable)
            '放資料
            SetJOSNDataGrid_CLSMON_HIST(Ja, MyTable, DataGrid)
            '轉資料給畫面
            MyDataView = MyTable.DefaultView
            ' Setting DataSource is what generates the grid columns from the table, so the styling
            ' calls must come after this line.
            DataGrid.DataSource = MyDataView
            SetDataGridWidth_CLSMON_HIST(DataGrid)
            SetDataGridVisible_CLSMON_HIST(DataGrid)

            Return MyDataView
        Catch ex As Exception
            ' After the message, the function reaches End Function with no Return, so the caller
            ' receives Nothing.
            MessageBox.Show(ex.Message)
        End Try
    End Function

    Public Sub SetDataGridPrivate_CLSMON_HIST(ByRef MyTable As DataTable)
        '定義欄位
        Dim column As DataColumn = New DataColumn
        '--------------------資料集--------------------  
        '案件資料
        '序號
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "序號"
        column.MaxLength = 20
        MyTable.Columns.Add(column)

        '增減金額
        column = New DataColumn
        column.DataType = Type.GetType("System.Double")
        column.ColumnName = "增減金額"
        MyTable.Columns.Add(column)

        '增減情形
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "增減情形"
        column.MaxLength = 40
        MyTable.Columns.Add(column)

        '案件編號
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "案件編號"
        column.MaxLength = 20
        MyTable.Columns.Add(column)


    End Sub

    Public Sub SetJOSNDataGrid_CLSMON_HIST(JS As JArray, ByRef MyTable As DataTable, ByRef DataGrid As DataGridView)
        '變數
        Dim p_CASENO As String
        Dim p_SEQ As String
        Dim p_MONEY As String
        Dim p_MONTYPE As String


        For p_index = 0 To JS.Count - 1
            '案件編號
            If JS(p_index)("CASENO") IsNot Nothing Then
                p_CASENO = JS(p_index)("CASENO").ToString()
            Else
                p_CASENO = ""
            End If
            '序號
            If JS(p_index)("SEQ") IsNot Nothing Then
                p_SEQ = JS(p_index)("SEQ").ToString()
            Else
                p_SEQ = ""
            End If
            '增減金額
            If JS(p_index)("MONEY") IsNot Nothing AndAlso JS(p_index)("MONEY").ToString() <> "" Then
                ' A missing, null or empty MONEY becomes "0", which the Double column takes.
                p_MONEY = JS(p_index)("MONEY").ToString()
            Else
                p_MONEY = "0"
            End If
            '增減情形
            If JS(p_index)("MONTYPE") IsNot Nothing Then
                ' Only the exact text "0" maps to 0-追加. Any other present value, even an empty
                ' one, shows as 1-追減, while a missing key counts as 0-追加.
                If JS(p_index)("MONTYPE").ToString() = "0" Then
                    p_MONTYPE = "0-追加"
                Else
                    p_MONTYPE = "1-追減"
                End If
            Else
                p_MONTYPE = "0-追加"
            End If
            '---資料群---
            MyTable.Rows.Add(p_SEQ, p_MONEY, p_MONTYPE, p_CASENO)
        Next


    End Sub

    Public Sub SetDataGridWidth_CLSMON_HIST(ByRef DataGrid As DataGridView)
        '定格
        DataGrid.Columns(0).Width = 100
        DataGrid.Columns(0).ReadOnly = True
        DataGrid.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGrid.Columns(1).Width = 100
        DataGrid.Columns(1).ReadOnly = True
        DataGrid.Columns(1).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' "#,0" adds thousands separators and drops decimals, so 1234567.6 is displayed as
        ' 1,234,568.
        DataGrid.Columns(1).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGrid.Columns(2).Width = 120
        DataGrid.Columns(2).ReadOnly = True
        DataGrid.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable

        ' 案件編號 stays in the bound data but is not shown in the grid.
        DataGrid.Columns(3).Visible = False
        DataGrid.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable


    End Sub

    Public Sub SetDataGridVisible_CLSMON_HIST(ByRef DataGrid As DataGridView)
    End Sub
End Class
