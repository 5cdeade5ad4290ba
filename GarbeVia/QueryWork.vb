' Loads downloaded JSON arrays from text files under the application folder, either as case
' records into a 31-column grid or as code-description entries into a combo box. For the grid,
' CallWebServices_CLSWork_T reads the file, builds the columns with SetDataGridPrivate_CLSWork_T
' and fills rows with SetJOSNDataGrid_CLSWork_T. It then binds the default view and applies widths
' and visibility by column index. The column definitions, the Rows.Add argument order and those
' index lists must therefore change together. ClearDataGrid binds an empty table of the same
' shape. Both loaders catch any failure and show its message in a message box instead of passing
' it on.
Imports System.Data
Imports System.IO
Imports System.Text
Imports System.Windows.Forms
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq

Public Class QueryWork
    Dim SystemPath As String = Application.StartupPath
    Public Sub ClearDataGrid(ByRef DataGrid As DataGridView)
        Dim MyTable As New DataTable
        Dim MyData0 As New DataView
        SetDataGridPrivate_CLSWork_T(MyTable)
        MyData0 = MyTable.DefaultView
        ' Binds a headers-only table with the same 31 columns. Only CallWebServices_CLSWork_T
        ' applies widths and visibility, so neither is applied here.
        DataGrid.DataSource = MyData0

    End Sub

    ''' <summary>
    ''' Reads the same way as in QueryCLSWORKLIST_T: FileMode.Open throws for a missing file, lines
    ''' are joined with their breaks removed, and an empty file yields an empty string.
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
    ''' <summary>
    ''' Order matters here. Columns must exist before rows are added, and the grid must be bound
    ''' before widths and visibility are set, because those methods index the columns that binding
    ''' generates.
    ''' </summary>
    Public Function CallWebServices_CLSWork_T(ByRef DataGrid As DataGridView, ByVal sFileName As String) As DataView
        '案件登錄資料-工程基本資料
        Try
            Dim sLocalPath As String = SystemPath & "\TempQueryDownload\"
            Dim MyOBJtext As String = ReadTextTemp(sLocalPath & sFileName & ".txt")
            ' A top-level JSON object rather than an array fails this conversion, and the Catch
            ' handles it.
            Dim result As JArray = JsonConvert.DeserializeObject(MyOBJtext)

            '建立 DataGrid 資料表
            Dim MyTable As New DataTable
            Dim MyData0 As New DataView
            '設定 DataGrid 資料表 
            SetDataGridPrivate_CLSWork_T(MyTable)
            '解析 JSON 字串後帶入 DataGrid中
            SetJOSNDataGrid_CLSWork_T(result, MyTable, DataGrid)
            ' The name belongs to the table behind the returned view, so callers can read it as
            ' DataView.Table.TableName.
            MyTable.TableName = "CLSWORK_T"

            '--------------------------
            MyData0 = MyTable.DefaultView
            ' Binding happens only after every row is added, so a throw during filling, such as an
            ' over-long value, leaves the grid on its previous source.
            DataGrid.DataSource = MyData0

            '設定 DataGrid 欄寬 
            SetDataGridWidth_CLSWork_T(DataGrid)
            '設定 DataGrid 欄位是否顯示
            SetDataGridVisible_CLSWork_T(DataGrid)
            Return MyData0
            '--------------------------

        Catch ex As Exception
            ' On failure the function ends without a Return, so the caller receives Nothing.
            MessageBox.Show(ex.Message)
        End Try
    End Function

    '建立空白的 DataGrid
    Public Sub SetDataGridPrivate_CLSWork_T(ByRef MyTable As DataTable)
        '建立 DataGrid 資料表
        Dim MyColumn0 As New DataColumn
        ' Positions set here are used elsewhere. Rows.Add passes values by position, and the width
        ' and visibility methods use index 6 for 工程名稱, 8 to 11 for the four amounts, 24 for 結餘金額,
        ' 25 for 增加預算金額 and 30 for 送件狀態. Inserting or moving a column shifts all of them.
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "案件編號"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "異動次數"
        MyColumn0.MaxLength = 10
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "使用者帳號"
        MyColumn0.MaxLength = 40
        MyTable.Columns.Add(MyColumn0)

        '------------------------------------
        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "營造業登記證號"
        ' MaxLength is enforced by the DataTable, so a CLSUNI longer than 6 characters makes
        ' Rows.Add throw and the whole load ends in the Catch.
        MyColumn0.MaxLength = 6
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "建造執照INDEX_KEY"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "建造執照中文"
        MyColumn0.MaxLength = 250
        MyTable.Columns.Add(MyColumn0)

        '----------------------------
        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "工程名稱"
        MyColumn0.MaxLength = 200
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "工程地點"
        MyColumn0.MaxLength = 100
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        ' The four Double columns from 契約金額 to 已估驗金額 are the operands of the 結餘金額 expression.
        ' Rows.Add converts their text to Double and throws on text that is not a number.
        MyColumn0.DataType = System.Type.GetType("System.Double")
        MyColumn0.ColumnName = "契約金額"
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.Double")
        MyColumn0.ColumnName = "非屬營造業營業範圍之承攬金額"
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.Double")
        MyColumn0.ColumnName = "轉交金額"
        MyTable.Columns.Add(MyColumn0)

        '----------------------------

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.Double")
        MyColumn0.ColumnName = "已估驗金額"
        MyTable.Columns.Add(MyColumn0)


        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "定作人"
        MyColumn0.MaxLength = 100
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "承造人"
        MyColumn0.MaxLength = 100
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "開工日期"
        ' 開工日期, 預定竣工日期, 規定竣工期限 and 簽約日期 accept at most 7 characters, and 實際竣工日期 accepts 16. The
        ' JSON text is stored as it arrives, so a longer value throws on Rows.Add.
        MyColumn0.MaxLength = 7
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "預定竣工日期"
        MyColumn0.MaxLength = 7
        MyTable.Columns.Add(MyColumn0)


        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "實際竣工日期"
        MyColumn0.MaxLength = 16
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "規定竣工期限"
        MyColumn0.MaxLength = 7
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "簽約日期"
        MyColumn0.MaxLength = 7
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.Double")
        MyColumn0.ColumnName = "工程完工總價"
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "使用執照INDEX_KEY （預留）"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "使用執照中文"
        MyColumn0.MaxLength = 40
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "完工狀態"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "GUID"
        MyColumn0.MaxLength = 40
        MyTable.Columns.Add(MyColumn0)

        '工程結餘計算   = 契約金額-非屬營業範圍外承攬金額-工程轉交承攬金額-工程已估驗金額。
        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.Double")
        MyColumn0.ColumnName = "結餘金額"
        ' Expression makes this a computed, read-only column that DataTable recalculates from the
        ' same row's amounts. For example, changing 轉交金額 from 100000 to 150000 lowers it by 50000.
        MyColumn0.Expression = "契約金額 - 非屬營造業營業範圍之承攬金額 - 轉交金額 - 已估驗金額"
        MyTable.Columns.Add(MyColumn0)


        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "增加預算金額"
        ' Filled from MON_HIST_ALL as text of up to 26 characters, and it takes no part in the
        ' 結餘金額 expression.
        MyColumn0.MaxLength = 26
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "設計人"
        MyColumn0.MaxLength = 100
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "工程性質"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "承攬工程手冊頁數"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)

        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "表之附冊別"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)


        MyColumn0 = New DataColumn
        MyColumn0.DataType = System.Type.GetType("System.String")
        MyColumn0.ColumnName = "送件狀態"
        MyColumn0.MaxLength = 20
        MyTable.Columns.Add(MyColumn0)
    End Sub

    ''' <summary>
    ''' Builds one row per array element. Text fields become "" when their key is absent, and the
    ''' five amounts MONEY_A to MONEY_D and PRICE become "0". FINISHED, SENDED and CLSNATURE codes
    ''' become labelled strings.
    ''' </summary>
    Public Sub SetJOSNDataGrid_CLSWork_T(ByVal JS As JArray, ByRef MyTable As DataTable, ByRef DataGrid As DataGridView)
        '案件登錄資料-工程基本資料
        '解析 JSON 字串後帶入 DataGrid中
        Dim i As Integer
        Dim S1 As String, S2 As String, S3 As String, S4 As String, S5 As String, S6 As String, S7 As String, S8 As String
        Dim S9 As String, S10 As String, S11 As String, S12 As String, S13 As String, S14 As String, S15 As String
        Dim S16 As String, S17 As String, S18 As String, S19 As String, S20 As String, S21 As String, S22 As String
        Dim S23 As String, S24 As String, S25 As String, S26 As String, S27 As String, S28 As String, S29 As String
        Dim S30 As String, S31 As String


        ' An empty array adds no rows, and the caller still binds a headers-only table.
        For i = 0 To JS.Count - 1 Step 1
            If Not JS(i).Item("CASENO") Is Nothing Then
                S1 = JS(i).Item("CASENO").ToString
            Else
                S1 = ""
            End If
            If Not JS(i).Item("SEQNO") Is Nothing Then
                S2 = JS(i).Item("SEQNO").ToString
            Else
                S2 = ""
            End If
            If Not JS(i).Item("USERID") Is Nothing Then
                S3 = JS(i).Item("USERID").ToString
            Else
                S3 = ""
            End If
            '---------------------------------------------------------
            If Not JS(i).Item("CLSUNI") Is Nothing Then
                S4 = JS(i).Item("CLSUNI").ToString
            Else
                S4 = ""
            End If
            If Not JS(i).Item("INDEX_KEY") Is Nothing Then
                S5 = JS(i).Item("INDEX_KEY").ToString
            Else
                S5 = ""
            End If
            If Not JS(i).Item("LICENSE_DESC") Is Nothing Then
                S6 = JS(i).Item("LICENSE_DESC").ToString
            Else
                S6 = ""
            End If
            '-----------------------------------------------------
            If Not JS(i).Item("WORKNAME") Is Nothing Then
                S7 = JS(i).Item("WORKNAME").ToString
            Else
                S7 = ""
            End If
            If Not JS(i).Item("WORKAREA") Is Nothing Then
                S8 = JS(i).Item("WORKAREA").ToString
            Else
                S8 = ""
            End If
            ' Amount fields default to "0", not "", when missing, null or empty, because they feed
            ' Double columns and the sum below, and an empty string converts to neither.
            If Not JS(i).Item("MONEY_A") Is Nothing AndAlso JS(i).Item("MONEY_A").ToString <> "" Then
                S9 = JS(i).Item("MONEY_A").ToString
            Else
                S9 = "0"
            End If
            If Not JS(i).Item("MONEY_B") Is Nothing AndAlso JS(i).Item("MONEY_B").ToString <> "" Then
                S10 = JS(i).Item("MONEY_B").ToString
            Else
                S10 = "0"
            End If
            If Not JS(i).Item("MONEY_C") Is Nothing AndAlso JS(i).Item("MONEY_C").ToString <> "" Then
                S11 = JS(i).Item("MONEY_C").ToString
            Else
                S11 = "0"
            End If
            If Not JS(i).Item("MONEY_D") Is Nothing AndAlso JS(i).Item("MONEY_D").ToString <> "" Then
                S12 = JS(i).Item("MONEY_D").ToString
            Else
                S12 = "0"
            End If
            '------------------------------------------------------
            If Not JS(i).Item("p01_NAME") Is Nothing Then
                S13 = JS(i).Item("p01_NAME").ToString
            Else
                S13 = ""
            End If
            If Not JS(i).Item("p04_NAME") Is Nothing Then
                S14 = JS(i).Item("p04_NAME").ToString
            Else
                S14 = ""
            End If
            ' Dates are copied as raw JSON text without parsing, and only the column MaxLength
            ' limits them.
            If Not JS(i).Item("COMMENCE_DATE") Is Nothing Then
                S15 = JS(i).Item("COMMENCE_DATE").ToString
            Else
                S15 = ""
            End If
            If Not JS(i).Item("PRE_COMPLETE_DATE") Is Nothing Then
                S16 = JS(i).Item("PRE_COMPLETE_DATE").ToString
            Else
                S16 = ""
            End If

            If Not JS(i).Item("COMPLETE_DATE") Is Nothing Then
                S17 = JS(i).Item("COMPLETE_DATE").ToString
            Else
                S17 = ""
            End If

            If Not JS(i).Item("VALID_MONTH") Is Nothing Then
                S18 = JS(i).Item("VALID_MONTH").ToString
            Else
                S18 = ""
            End If
            If Not JS(i).Item("SIGN_DATE") Is Nothing Then
                S19 = JS(i).Item("SIGN_DATE").ToString
            Else
                S19 = ""
            End If
            ' PRICE fills 工程完工總價 and is not part of the 結餘金額 difference.
            If Not JS(i).Item("PRICE") Is Nothing AndAlso JS(i).Item("PRICE").ToString <> "" Then
                S20 = JS(i).Item("PRICE").ToString
            Else
                S20 = "0"
            End If
            If Not JS(i).Item("USE_INDEX_KEY") Is Nothing Then
                S21 = JS(i).Item("USE_INDEX_KEY").ToString
            Else
                S21 = ""
            End If
            If Not JS(i).Item("USE_LICENSE_DESC") Is Nothing Then
                S22 = JS(i).Item("USE_LICENSE_DESC").ToString
            Else
                S22 = ""
            End If
            '------------------------------------------------------
            If Not JS(i).Item("FINISHED") Is Nothing Then
                ' FINISHED 0 to 3 map to their labels, any other value shows as it is. A missing key
                ' shows as under construction.
                If JS(i).Item("FINISHED").ToString = "0" Then
                    S23 = "0-施工中"
                ElseIf JS(i).Item("FINISHED").ToString = "1" Then
                    S23 = "1-竣工(未註記)"
                ElseIf JS(i).Item("FINISHED").ToString = "2" Then
                    S23 = "2-竣工(已註記)"
                ElseIf JS(i).Item("FINISHED").ToString = "3" Then
                    S23 = "3-終止工程"
                Else
                    ' 完工狀態 has MaxLength 20, so an unlisted value longer than that makes Rows.Add
                    ' throw.
                    S23 = JS(i).Item("FINISHED").ToString
                End If
            Else
                S23 = "0-施工中"
            End If

            ' Codes 0 to 5 get labels. Any other value that is present, including null or "",
            ' becomes A-未知, and an absent key counts as 0-未送件. These labels for SENDED differ from
            ' the ones QueryCLSWORKLIST_T uses.
            If Not JS(i).Item("SENDED") Is Nothing Then
                If JS(i).Item("SENDED").ToString = "0" Then
                    S30 = "0-未送件"
                ElseIf JS(i).Item("SENDED").ToString = "1" Then
                    S30 = "1-送件中"
                ElseIf JS(i).Item("SENDED").ToString = "2" Then
                    S30 = "2-已鎖定"
                ElseIf JS(i).Item("SENDED").ToString = "3" Then
                    S30 = "3-審查完畢"
                ElseIf JS(i).Item("SENDED").ToString = "4" Then
                    S30 = "4-合約完成"
                ElseIf JS(i).Item("SENDED").ToString = "5" Then
                    S30 = "5-已移轉"
                Else
                    S30 = "A-未知"
                End If
            Else
                S30 = "0-未送件"
            End If

            ' The key is matched with this exact casing, so a JSON property named "GUID" would
            ' leave S24 empty.
            If Not JS(i).Item("Guid") Is Nothing Then
                S24 = JS(i).Item("Guid").ToString
            Else
                S24 = ""
            End If

            '-----------------------------------------
            If Not JS(i).Item("MON_HIST_ALL") Is Nothing Then
                S26 = JS(i).Item("MON_HIST_ALL").ToString
            Else
                S26 = ""
            End If
            If Not JS(i).Item("DESIGN_NAME") Is Nothing Then
                S27 = JS(i).Item("DESIGN_NAME").ToString
            Else
                S27 = ""
            End If
            ' Only "0" or an absent key gives 0-建築工程. Any other value, null and "" included, gives
            ' 1-土木工程.
            If Not JS(i).Item("CLSNATURE") Is Nothing Then
                If JS(i).Item("CLSNATURE").ToString = "0" Then
                    S28 = "0-建築工程"
                Else
                    S28 = "1-土木工程"
                End If
            Else
                S28 = "0-建築工程"
            End If
            If Not JS(i).Item("WORKPAGE") Is Nothing Then
                S29 = JS(i).Item("WORKPAGE").ToString
            Else
                S29 = ""
            End If
            ' WORKPAGE1 is read after WORKPAGE and lands in column 29, just before 送件狀態.
            If Not JS(i).Item("WORKPAGE1") Is Nothing Then
                S31 = JS(i).Item("WORKPAGE1").ToString
            Else
                S31 = ""
            End If

            ' This is the same difference as the 結餘金額 expression: 契約金額 minus the three deductions.
            ' For example, 1000000 - 50000 - 100000 - 300000 = 550000. The "0" defaults above keep
            ' CType from failing when an amount key is missing, null or empty.
            S25 = CType(S9, Double) - CType(S10, Double) - CType(S11, Double) - CType(S12, Double)

            ' Arguments follow column order, which is why S31 (表之附冊別, column 29) comes before S30
            ' (送件狀態, column 30). S25 is converted with CType just before this call, so a
            ' non-numeric amount throws there before any row is added.
            MyTable.Rows.Add(S1, S2, S3, S4, S5,
                             S6, S7, S8, S9, S10, S11, S12,
                             S13, S14, S15, S16, S17, S18, S19, S20,
                             S21, S22, S23, S24, S25, S26, S27,
                             S28, S29, S31, S30)
        Next
    End Sub

    ''' <summary>
    ''' Only the seven columns that SetDataGridVisible_CLSWork_T shows are sized. The amounts use
    ''' #,0, so 1234567.4 displays as 1,234,567 while the cell value stays unchanged.
    ''' </summary>
    Public Sub SetDataGridWidth_CLSWork_T(ByRef DataGrid As DataGridView)
        '設定 DataGrid 欄寬
        '案件登錄資料-工程基本資料
        DataGrid.Columns(6).Width = 200
        DataGrid.Columns(6).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGrid.Columns(8).Width = 120
        DataGrid.Columns(8).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGrid.Columns(8).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(8).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGrid.Columns(9).Width = 180
        DataGrid.Columns(9).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGrid.Columns(9).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(9).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGrid.Columns(10).Width = 100
        DataGrid.Columns(10).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGrid.Columns(10).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(10).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGrid.Columns(11).Width = 120
        DataGrid.Columns(11).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGrid.Columns(11).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(11).SortMode = DataGridViewColumnSortMode.NotSortable

        DataGrid.Columns(25).Width = 120
        DataGrid.Columns(25).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        DataGrid.Columns(25).DefaultCellStyle.Format = "#,0"
        DataGrid.Columns(25).SortMode = DataGridViewColumnSortMode.NotSortable

        ' Column 30 is 送件狀態, the last column.
        DataGrid.Columns(30).Width = 60
        DataGrid.Columns(30).SortMode = DataGridViewColumnSortMode.NotSortable

    End Sub

    ''' <summary>
    ''' Shows columns 6, 8 to 11, 25 and 30 as read-only and hides all the others. Hidden columns
    ''' such as 案件編號 at 0 and 結餘金額 at 24 still hold their data in the returned view.
    ''' </summary>
    Public Sub SetDataGridVisible_CLSWork_T(ByRef DataGrid As DataGridView)
        Dim k As Integer
        ' The range 0 To 30 matches the 31 columns. A column added beyond it keeps the grid's
        ' default visibility.
        For k = 0 To 30 Step 1
            Select Case k
                Case 6, 8, 9, 10, 11, 25, 30 '工程名稱,契約金額,非屬營造業營業範圍之承攬金額,轉交金額,已估驗金額,增加預算金額,送件狀態
                    DataGrid.Columns(k).Visible = True
                    DataGrid.Columns(k).ReadOnly = True '設為不可修改
                    '-------------------------------------
                Case Else
                    DataGrid.Columns(k).Visible = False
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Fills the combo box from another downloaded file with one "CLSUNI-CLSUNI_DESC" entry per
    ''' element, so "01" and "X" become "01-X".
    ''' </summary>
    Public Sub CallWebServices_getCLSWORK_T_CLSUNI_Q(ByRef combox As ComboBox, ByVal sFileName As String)
        '*********************************************************
        '取得 CLSUNI_Q 的資料
        Try
            Dim sLocalPath As String = SystemPath & "\TempQueryDownload\"
            Dim MyOBJtext As String = ReadTextTemp(sLocalPath & sFileName & ".txt")
            Dim result As JArray = JsonConvert.DeserializeObject(MyOBJtext)

            Dim S1 As String, S2 As String

            ' The combo box is cleared only after the file is read and parsed, so a missing or
            ' malformed file leaves the old items in place.
            combox.Items.Clear()
            If result.Count <> 0 Then
                For i As Integer = 0 To result.Count - 1 Step 1
                    ' Unlike the grid loader, this has no absent-key check. An element without
                    ' CLSUNI or CLSUNI_DESC throws on ToString, the Catch shows the message, and
                    ' the items added before it stay.
                    S1 = result(i).Item("CLSUNI").ToString '承辦單位代碼
                    S2 = result(i).Item("CLSUNI_DESC").ToString '承辦單位名稱
                    combox.Items.Add(S1 & "-" & S2)
                Next
            End If
        Catch ex As Exception
            ' Nothing is rethrown, so apart from the message box a failed load looks to the caller
            ' like a list that stopped early.
            MessageBox.Show(ex.Message)
        End Try
        '*********************************************************

    End Sub

End Class
