' Loads a downloaded JSON array from a text file under the application folder into an eight-column
' grid of estimate records, or binds an empty grid of the same shape.
' CallWebServices_CLSWORKLIST_T reads the file, defines the columns, fills the rows and binds the
' table's default view. Only after that does it set widths and visibility, because those steps
' index the grid columns that binding creates. The row values and every column index depend on the
' column order set in SetDataGridPrivate_CLSWORKLIST_T.
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class QueryCLSWORKLIST_T
    Dim SystemPath As String = Application.StartupPath

    '給工程估驗單使用
    Public Sub ClearDataGrid(ByRef DataGrid As DataGridView)
        '建立 DataGrid 資料表
        Dim MyTable As New DataTable
        Dim MyData0 As New DataView
        '設定 DataGrid 資料表 
        SetDataGridPrivate_CLSWORKLIST_T(MyTable)
        '--------------------------
        MyData0 = MyTable.DefaultView
        ' Binding a headers-only table replaces whatever view the grid showed before, and widths
        ' and visibility are not reapplied here.
        DataGrid.DataSource = MyData0
    End Sub

    ''' <summary>
    ''' FileMode.Open throws for a missing file. Each line is appended with its break removed, so
    ''' "[{" and "}]" on two lines become "[{}]", and an empty file yields "". Closing the reader
    ''' also closes the stream.
    ''' </summary>
    Public Function ReadTextTemp(ByVal sPathName As String)
        Dim strText As String = ""
        Dim objFile As FileStream = New FileStream(sPathName, FileMode.Open)
        Dim objSTM As StreamReader = New StreamReader(objFile, Encoding.Default)

        While objSTM.Peek() > -1
            strText += objSTM.ReadLine
        End While
        objSTM.Close()

        Return strText
    End Function

    Public Function CallWebServices_CLSWORKLIST_T(ByRef DataGrid As DataGridView, ByVal sFileName As String) As DataView
        Try
            ' Reads <startup folder>\TempQueryDownload\<sFileName>.txt, so sFileName is passed
            ' without an extension.
            Dim sLocalPath As String = SystemPath & "\TempQueryDownload\"
            Dim MyOBJtext As String = ReadTextTemp(sLocalPath & sFileName & ".txt")
            ' A top-level JSON object instead of an array makes this conversion throw, and the
            ' Catch handles it.
            Dim result As JArray = JsonConvert.DeserializeObject(MyOBJtext)


            '建立 DataGrid 資料表
            Dim MyTable As New DataTable
            Dim MyData0 As New DataView
            '設定 DataGrid 資料表 
            SetDataGridPrivate_CLSWORKLIST_T(MyTable)

            '解析 JSON 字串後帶入 DataGrid中
            SetJOSNDataGrid_CLSWORKLIST_T(result, MyTable, DataGrid)

            '--------------------------
            MyData0 = MyTable.DefaultView
            ' Binding happens only after all rows are added, so a throw during filling leaves the
            ' grid on its previous source.
            DataGrid.DataSource = MyData0

            '設定 DataGrid 欄寬 
            SetDataGridWidth_CLSWORKLIST_T(DataGrid)
            '設定 DataGrid 欄位是否顯示
            SetDataGridVisible_CLSWORKLIST_T(DataGrid)
            Return MyData0
            '--------------------------
        Catch ex As Exception
            ' After the message the function ends without a Return, so the caller receives
            ' Nothing.
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' The other methods rely on this position order: 0 估驗序號, 1 估驗日期, 2 估驗金額 (Double), 3 統一發票號碼, 4
    ''' 案件編號, 5 送件狀態, 6 淨值申報年度, 7 發票上傳狀態. MaxLength is enforced, so a longer string makes Rows.Add
    ''' throw.
    ''' </summary>
    Public Sub SetDataGridPrivate_CLSWORKLIST_T(ByRef MyTable As DataTable)
        '建立 DataGrid 資料表
        Dim MyColumn0 As New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "估驗序號"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "估驗日期"
        MyColumn0.MaxLength = 10
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.Double")
        MyColumn0.ColumnName = "估驗金額"
        MyTable.Columns.Add(MyColumn0)
        '---------------------------------------
        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "統一發票號碼"
        MyColumn0.MaxLength = 40
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "案件編號"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "送件狀態"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "淨值申報年度"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "發票上傳狀態"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

    End Sub

    ''' <summary>
    ''' Makes one row per array element. An absent key gives Nothing from Item and becomes "", and a
    ''' JSON null becomes "" through ToString. MONEY falls back to "0" in both cases so that the
    ''' Double column can convert it.
    ''' </summary>
    Public Sub SetJOSNDataGrid_CLSWORKLIST_T(ByVal JS As JArray, ByRef MyTable As DataTable, ByRef DataGrid As DataGridView)
        '解析 JSON 字串後帶入 DataGrid中
        Dim i As Integer
        Dim S1 As String, S2 As String, S3 As String, S4 As String, S5 As String, S6 As String, S7 As String
        Dim strCHECKUPFILE As String = ""

        For i = 0 To JS.Count - 1 Step 1
            If Not JS(i).Item("CASENO") Is Nothing Then
                S1 = JS(i).Item("CASENO").ToString
            Else
                S1 = ""
            End If
            If Not JS(i).Item("SEQ") Is Nothing Then
                S2 = JS(i).Item("SEQ").ToString
            Else
                S2 = ""
            End If
            If Not JS(i).Item("YYYMM") Is Nothing Then
                S3 = JS(i).Item("YYYMM").ToString
            Else
                S3 = ""
            End If
            If Not JS(i).Item("MONEY") Is Nothing AndAlso JS(i).Item("MONEY").ToString <> "" Then
                S4 = JS(i).Item("MONEY").ToString
            Else
                S4 = "0"
            End If

            If Not JS(i).Item("TICKET") Is Nothing Then
                S5 = JS(i).Item("TICKET").ToString
            Else
                S5 = ""
            End If

            ' Codes 0, 1 and 2 get their labels. Any other value that is present, such as "7" or
            ' "", is shown as 3-已註銷, while an absent key counts as 0-未送件.
            If Not JS(i).Item("SENDED") Is Nothing Then
                If JS(i).Item("SENDED").ToString = "0" Then
                    S6 = "0-未送件"
                ElseIf JS(i).Item("SENDED").ToString = "1" Then
                    S6 = "1-送件中"
                ElseIf JS(i).Item("SENDED").ToString = "2" Then
                    S6 = "2-已認列"
                Else
                    S6 = "3-已註銷"
                End If
            Else
                S6 = "0-未送件"
            End If

            If Not JS(i).Item("CLSYY") Is Nothing Then
                S7 = JS(i).Item("CLSYY").ToString
            Else
                S7 = ""
            End If
            If Not JS(i).Item("CHECKUPFILE") Is Nothing Then
                strCHECKUPFILE = JS(i).Item("CHECKUPFILE").ToString
            Else
                strCHECKUPFILE = ""
            End If
            ' Values are passed in column order rather than reading order: SEQ fills column 0 and
            ' CASENO fills column 4.
            MyTable.Rows.Add(S2, S3, S4, S5, S1, S6, S7, strCHECKUPFILE)
        Next
    End Sub

    ''' <summary>
    ''' Only columns 0 to 3 and 7 are sized, which are the ones SetDataGridVisible_CLSWORKLIST_T
    ''' leaves visible.
    ''' </summary>
    Public Sub SetDataGridWidth_CLSWORKLIST_T(ByRef DataGrid As DataGridView)
        '設定 DataGrid 欄寬
        DataGrid.Columns(0).Width = 100
        DataGrid.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGrid.Columns(1).Width = 100
        DataGrid.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGrid.Columns(2).Width = 120
        DataGrid.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' #,0 groups thousands and drops decimals, so 1234567.6 shows as 1,234,568 while the cell
        ' value stays unrounded.
        DataGrid.Columns(2).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        DataGrid.Columns(3).Width = 120
        DataGrid.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGrid.Columns(7).Width = 120
        DataGrid.Columns(7).SortMode = DataGridViewColumnSortMode.NotSortable
    End Sub

    Public Sub SetDataGridVisible_CLSWORKLIST_T(ByRef DataGrid As DataGridView)
        Dim k As Integer
        ' Columns 4 to 6 are hidden but still hold their data in the returned view, and only the
        ' visible columns are made read-only.
        For k = 0 To 7 Step 1
            Select Case k
                Case 4, 5, 6 '案件編號,送件狀態,淨值申報年度
                    DataGrid.Columns(k).Visible = False
                Case Else
                    DataGrid.Columns(k).Visible = True
                    DataGrid.Columns(k).ReadOnly = True '設為不可修改
                    '-------------------------------------
            End Select
        Next
    End Sub
End Class
