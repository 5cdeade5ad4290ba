Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

''' <summary>
''' Loads saved building-license query results into a 13-column grid. Six columns are shown
''' read-only and the rest are kept hidden for lookups.
''' </summary>
Public Class QueryCLSWORKINDEXKEY
    ''' <summary>
    ''' Application.StartupPath is the folder of the running executable. It is read once per
    ''' instance, and the download folder is built under it on each load.
    ''' </summary>
    Dim SystemPath As String = Application.StartupPath()

    ''' <summary>
    ''' Binds an empty table with the same schema, so the headers stay and all rows go. Widths,
    ''' hidden columns and read-only flags are not reapplied here, because only the load path calls
    ''' the width and visibility methods.
    ''' </summary>
    Public Sub ClearDataGrid(ByRef DataGrid As DataGridView)
        '欄位
        Dim MyTable As New DataTable
        '顯示畫面
        Dim MyDataView As New DataView
        ' The cleared grid uses the same schema method as the loader, so column names and order
        ' match a loaded grid.
        SetDataGridPrivate_CLSWORKINDEXKEY(MyTable)
        MyDataView = MyTable.DefaultView
        DataGrid.DataSource = MyDataView
    End Sub

    ''' <summary>
    ''' Lines are joined with no separator, so a line break inside a JSON string value is removed.
    ''' The text is decoded with the system ANSI code page, not UTF-8. FileMode.Open throws when the
    ''' file does not exist, and the caller's Catch handles it.
    ''' </summary>
    Public Function ReadTextTemp(sPathName As String)
        Dim sValueTemp As String = ""
        Dim objFs As New IO.FileStream(sPathName, IO.FileMode.Open)
        Dim MyTextFile As New IO.StreamReader(objFs, System.Text.Encoding.Default)
        Do While MyTextFile.Peek() > -1
            ' ReadLine drops the line terminator, and Peek returns -1 at end of stream, which ends
            ' the loop.
            sValueTemp += MyTextFile.ReadLine
        Loop
        MyTextFile.Close()
        Return sValueTemp
    End Function

    ''' <summary>
    ''' Reads StartupPath\TempQueryDownload\&lt;sFileName&gt;.txt. Any failure shows the message and
    ''' returns Nothing.
    ''' </summary>
    Public Function CallWebServices_CLSWORKINDEXKEY(ByRef DataGrid As DataGridView, sFileName As String) As DataView
        ' Every exception raised from here on, including those from the fill method, lands in the
        ' Catch below.
        Try
            Dim sFilePath As String = SystemPath & "\TempQueryDownload\"

            Dim sJSONReturn As String = ReadTextTemp(sFilePath & sFileName & ".txt")

            ' DeserializeObject with no target type returns a JToken. The implicit conversion to
            ' JArray succeeds only when the text is a top-level array, so a top-level object fails
            ' here. An empty file gives Nothing, which then fails at JS.Count.
            Dim Ja As JArray = JsonConvert.DeserializeObject(sJSONReturn)

            '欄位
            Dim MyTable As New DataTable
            '顯示畫面
            Dim MyDataView As New DataView
            ' The table is fully filled before it is bound, so the grid generates its 13 columns
            ' from a populated table.
            SetDataGridPrivate_CLSWORKINDEXKEY(MyTable)
            '放資料
            SetJOSNDataGrid_CLSWORKINDEXKEY(Ja, MyTable, DataGrid)
            '轉資料給畫面
            MyDataView = MyTable.DefaultView
            ' Binding must come before the width and visibility methods, because both address
            ' generated columns by index.
            DataGrid.DataSource = MyDataView
            ' The width method touches only columns 0, 1, 5, 6, 7 and 10, which are exactly the
            ' ones the visibility method leaves shown.
            SetDataGridWidth_CLSWORKINDEXKEY(DataGrid)
            SetDataGridVisible_CLSWORKINDEXKEY(DataGrid)

            ' The returned view is the same object bound to the grid, so filtering or sorting it
            ' changes what the grid displays.
            Return MyDataView
        Catch ex As Exception
            ' After the message the function ends with no Return, so it yields Nothing. DataSource
            ' is assigned only after all rows are added, so a failed load leaves the grid's
            ' previous data in place.
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Defines 13 columns. Rows.Add, the Columns(n) indices in the width method and the Case list
    ''' in SetDataGridVisible_CLSWORKINDEXKEY all depend on this order.
    ''' </summary>
    Public Sub SetDataGridPrivate_CLSWORKINDEXKEY(ByRef MyTable As DataTable)
        '定義欄位
        Dim column As DataColumn = New DataColumn
        '--------------------資料集--------------------  
        '案件資料
        '序號
        column.DataType = Type.GetType("System.String")
        ' Index 0, shown, filled from SEQ.
        column.ColumnName = "序號"
        column.MaxLength = 20
        MyTable.Columns.Add(column)
        '執照號碼中文
        column = New DataColumn
        ' Index 1 takes LICENSE_DESC, not NO1, because of the argument order in Rows.Add.
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "執照號碼中文"
        column.MaxLength = 40
        MyTable.Columns.Add(column)
        '執照年度
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "執照年度"
        ' A YYY value longer than 3 characters is rejected when the row is added, which aborts the
        ' whole load.
        column.MaxLength = 3
        MyTable.Columns.Add(column)
        '執照類別
        column = New DataColumn
        ' Index 3, hidden, takes the KIND code. A code longer than 10 characters aborts the load.
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "執照類別"
        column.MaxLength = 10
        MyTable.Columns.Add(column)
        '執照號碼
        column = New DataColumn
        ' Index 4, hidden, takes NO1.
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "執照號碼"
        column.MaxLength = 20
        MyTable.Columns.Add(column)
        '開工日期   
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "開工日期"
        ' The 7-character limit fits an ROC yyymmdd date such as 1130531. A longer value is
        ' rejected when the row is added.
        column.MaxLength = 7
        MyTable.Columns.Add(column)
        '預定竣工日期    
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "預定竣工日期"
        column.MaxLength = 7
        MyTable.Columns.Add(column)
        '實際竣工日期 
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        column.ColumnName = "實際竣工日期"
        column.MaxLength = 7
        MyTable.Columns.Add(column)
        'INDEX_KEY
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        ' Index 8, hidden, takes INDEX_KEY.
        column.ColumnName = "INDEX_KEY"
        column.MaxLength = 20
        MyTable.Columns.Add(column)
        '使用執照  
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        ' Index 9, hidden, takes USE_INDEX_KEY.
        column.ColumnName = "使用執照"
        column.MaxLength = 20
        MyTable.Columns.Add(column)
        '使用執照中文 
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        ' Index 10 takes USE_LICENSE_DESC. It is the last shown column and gets a width of 200.
        column.ColumnName = "使用執照中文"
        column.MaxLength = 40
        MyTable.Columns.Add(column)
        '案件編號 
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        ' Index 11, hidden, takes CASENO even though CASENO is read first in the fill loop.
        column.ColumnName = "案件編號"
        column.MaxLength = 20
        MyTable.Columns.Add(column)
        '縣市別 
        column = New DataColumn
        column.DataType = Type.GetType("System.String")
        ' Index 12, hidden, takes PAS.
        column.ColumnName = "縣市別"
        column.MaxLength = 20
        MyTable.Columns.Add(column)

    End Sub

    ''' <summary>
    ''' Each array element is read by key. A missing key becomes "", and a JSON null becomes ""
    ''' through ToString. KIND is the exception and defaults to "0". Rows.Add throws when a value
    ''' exceeds its column's MaxLength, which aborts the whole load with no partial grid.
    ''' </summary>
    Public Sub SetJOSNDataGrid_CLSWORKINDEXKEY(JS As JArray, ByRef MyTable As DataTable, ByRef DataGrid As DataGridView)
        '變數
        Dim p_CASENO As String
        Dim p_SEQ As String
        Dim p_YYY As String
        Dim p_KIND As String
        Dim p_NO1 As String
        Dim p_COMMENCE_DATE As String
        Dim p_PRE_COMPLETE_DATE As String
        Dim p_COMPLETE_DATE As String
        Dim p_INDEX_KEY As String
        Dim p_LICENSE_DESC As String
        Dim p_USE_INDEX_KEY As String
        Dim p_USE_LICENSE_DESC As String
        Dim p_PAS As String

        ' An empty array produces no rows, so the grid shows only headers. An element that is not
        ' a JSON object throws when it is indexed by a key name.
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
            '執照年度
            If JS(p_index)("YYY") IsNot Nothing Then
                p_YYY = JS(p_index)("YYY").ToString()
            Else
                p_YYY = ""
            End If
            '執照類別
            If JS(p_index)("KIND") IsNot Nothing Then
                ' Every code is copied as is. A missing KIND defaults to "0".
                If JS(p_index)("KIND").ToString() = "0" Then
                    p_KIND = "0"
                ElseIf JS(p_index)("KIND").ToString() = "1" Then
                    p_KIND = "1"
                ElseIf JS(p_index)("KIND").ToString() = "2" Then
                    p_KIND = "2"
                Else
                    p_KIND = JS(p_index)("KIND").ToString()
                End If
            Else
                p_KIND = "0"
            End If
            '執照號碼
            If JS(p_index)("NO1") IsNot Nothing Then
                ' NO1 is copied as is. A value over 20 characters is rejected when its row is
                ' added.
                p_NO1 = JS(p_index)("NO1").ToString()
            Else
                p_NO1 = ""
            End If
            '開工日期
            If JS(p_index)("COMMENCE_DATE") IsNot Nothing Then
                p_COMMENCE_DATE = JS(p_index)("COMMENCE_DATE").ToString()
            Else
                p_COMMENCE_DATE = ""
            End If
            '預定竣工日期
            If JS(p_index)("PRE_COMPLETE_DATE") IsNot Nothing Then
                p_PRE_COMPLETE_DATE = JS(p_index)("PRE_COMPLETE_DATE").ToString()
            Else
                p_PRE_COMPLETE_DATE = ""
            End If
            '實際竣工日期
            If JS(p_index)("COMPLETE_DATE") IsNot Nothing Then
                p_COMPLETE_DATE = JS(p_index)("COMPLETE_DATE").ToString()
            Else
                p_COMPLETE_DATE = ""
            End If
            'INDEX_KEY
            If JS(p_index)("INDEX_KEY") IsNot Nothing Then
                ' INDEX_KEY and the other hidden fields stay in the bound rows, so code reading
                ' the DataView can use them even though the grid does not show them.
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
            '縣市別
            If JS(p_index)("PAS") IsNot Nothing Then
                p_PAS = JS(p_index)("PAS").ToString()
            Else
                p_PAS = ""
            End If
            '---資料群---
            MyTable.Rows.Add(p_SEQ, p_LICENSE_DESC, p_YYY, p_KIND, p_NO1, p_COMMENCE_DATE, p_PRE_COMPLETE_DATE, p_COMPLETE_DATE, p_INDEX_KEY, p_USE_INDEX_KEY, p_USE_LICENSE_DESC, p_CASENO, p_PAS)
        Next

    End Sub

    ''' <summary>
    ''' Only the shown columns 0, 1, 5, 6, 7 and 10 get widths. The hidden ones are left at the grid
    ''' default.
    ''' </summary>
    Public Sub SetDataGridWidth_CLSWORKINDEXKEY(ByRef DataGrid As DataGridView)
        '定格
        '序號
        DataGrid.Columns(0).Width = 60
        ' NotSortable means header clicks never reorder rows, so the grid keeps the row order of
        ' the file.
        DataGrid.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        '執照號碼中文
        DataGrid.Columns(1).Width = 200
        DataGrid.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        '開工日期
        DataGrid.Columns(5).Width = 100
        DataGrid.Columns(5).SortMode = DataGridViewColumnSortMode.NotSortable
        '預定竣工日期
        DataGrid.Columns(6).Width = 140
        DataGrid.Columns(6).SortMode = DataGridViewColumnSortMode.NotSortable
        '實際竣工日期
        DataGrid.Columns(7).Width = 140
        DataGrid.Columns(7).SortMode = DataGridViewColumnSortMode.NotSortable

        '使用執照中文
        DataGrid.Columns(10).Width = 200
        DataGrid.Columns(10).SortMode = DataGridViewColumnSortMode.NotSortable

    End Sub

    ''' <summary>
    ''' The 0 To 12 range must match the 13 defined columns. A new column added past index 12 would
    ''' stay visible and editable until this range and the Case list are updated.
    ''' </summary>
    Public Sub SetDataGridVisible_CLSWORKINDEXKEY(ByRef DataGrid As DataGridView)
        '唯獨不可改
        For P_s = 0 To 12
            Select Case P_s
                ' Hidden columns are not marked ReadOnly. Only the six shown columns, 0, 1, 5, 6,
                ' 7 and 10, are locked against editing.
                Case 2, 3, 4, 8, 9, 11, 12
                    DataGrid.Columns(P_s).Visible = False
                Case Else
                    DataGrid.Columns(P_s).Visible = True
                    DataGrid.Columns(P_s).ReadOnly = True
            End Select
        Next
    End Sub
End Class
