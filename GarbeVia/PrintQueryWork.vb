' Turns a saved query result into DataTables for printing. A JSON array stored as a .txt file
' under the startup folder's TempQueryDownload directory is read back whole, parsed with Json.NET,
' and copied into a table whose columns are declared first. PrintWork builds the per-case table
' from one chosen array element. PrintWorkDetailsCLSWORKINDEXKEY folds every element into a single
' summary row. Each column-declaration method must run before its matching fill method, because
' rows are added by position and have to line up with the declared column order.
Imports System.Data
Imports System.Data.SqlClient
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.IO
Imports System.Windows.Forms


Public Class PrintQueryWork
    ''' <summary>
    ''' Base folder for the query files; both builders append "\TempQueryDownload\" plus the
    ''' caller's file name and ".txt" to it.
    ''' </summary>
    Dim SystemPath As String = Application.StartupPath

    ''' <summary>
    ''' Reads the whole file into one string by concatenating its lines. The line breaks themselves
    ''' are dropped, which JSON parsing tolerates wherever a break only separated tokens.
    ''' </summary>
    Public Function ReadTextTemp(sPathName As String)
        Dim mFile As System.IO.FileStream
        Dim mStream As System.IO.StreamReader
        Dim mLine As String
        Dim mAllLine As String = ""
        ' FileMode.Open requires the file to exist; a missing file throws FileNotFoundException,
        ' which the calling builder catches and shows in a message box.
        mFile = New System.IO.FileStream(sPathName, IO.FileMode.Open)
        ' Encoding.Default decodes with the machine's default code page rather than detecting the
        ' file's encoding, so the file has to be written in that same encoding for non-ASCII text
        ' to survive.
        mStream = New System.IO.StreamReader(mFile, System.Text.Encoding.Default)
        ' Peek returns -1 at end of stream, so the loop reads until no characters remain; an empty
        ' file yields an empty string.
        While mStream.Peek > -1
            mLine = mStream.ReadLine()
            mAllLine += mLine
        End While
        ' Closing the reader also closes the FileStream it wraps.
        mStream.Close()
        Return mAllLine
    End Function

    ''' <summary>
    ''' Builds the per-case table for the array element at index iRowCount, passing s_CLIS_word and
    ''' sCLSWORKCLSNATURE through to the fill step. On any exception it shows the message and
    ''' returns Nothing, so callers must handle a Nothing table.
    ''' </summary>
    Public Function PrintWork(ByRef DataGrid As DataGridView, ByVal sFileName As String, ByVal iRowCount As Integer, ByVal s_CLIS_word As String, ByVal sCLSWORKCLSNATURE As String) As DataTable
        Try
            Dim FilePath As String
            FilePath = SystemPath & "\TempQueryDownload\"
            Dim sQueryData As String = ReadTextTemp(FilePath + sFileName & ".txt")
            ' CType to JArray throws InvalidCastException if the file's top-level JSON is an
            ' object rather than an array.
            Dim JS As JArray = CType(JsonConvert.DeserializeObject(sQueryData), JArray)

            Dim CLSWORK_T As DataTable = New DataTable
            ' Columns must exist before the fill step, because SetJOSNDataGrid_CLSWork_T adds rows
            ' by position against this exact column order.
            SetDataGridPrivate_CLSWork_T(CLSWORK_T)
            SetJOSNDataGrid_CLSWork_T(JS, CLSWORK_T, iRowCount, s_CLIS_word, sCLSWORKCLSNATURE)
            ' The table name is set after filling. Anything that later looks tables up by name
            ' depends on the string "CLSWORK_T".
            CLSWORK_T.TableName = "CLSWORK_T"
            Return CLSWORK_T
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 2016.07.13 for TT-10000110-0000110 修改CLSWORK_T顯示內容，修改3
    ''' </summary>
    Public Sub SetDataGridPrivate_CLSWork_T(ByRef MyTable As DataTable)
        ' Declares the 30 columns of the per-case table in the order the fill method supplies
        ' values. Inserting, removing or reordering a column here requires the same change to the
        ' Rows.Add call in SetJOSNDataGrid_CLSWork_T.
        Dim dc As DataColumn

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "案件編號"
        ' MaxLength is enforced when a row is added: a value longer than the limit makes Rows.Add
        ' throw ArgumentException, which surfaces in PrintWork's message box.
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "異動次數"
        dc.MaxLength = 10
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "使用者帳號"
        dc.MaxLength = 40
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "營造業登記證號"
        ' This column allows only 6 characters, so a longer CLSUNI value from the JSON makes the
        ' whole row fail to add.
        dc.MaxLength = 6
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "建造執照INDEX_KEY"
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "建造執照中文"
        dc.MaxLength = 250
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "工程名稱"
        dc.MaxLength = 200
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "工程地點"
        dc.MaxLength = 100
        MyTable.Columns.Add(dc)

        '            '工程金額
        dc = New DataColumn
        ' The four amount columns are Double, while the fill method passes strings. The DataTable
        ' converts them on add, so each amount must be numeric text.
        dc.DataType = System.Type.GetType("System.Double")
        dc.ColumnName = "契約金額"
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.Double")
        dc.ColumnName = "非屬營造業營業範圍之承攬金額"
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.Double")
        dc.ColumnName = "轉交金額"
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.Double")
        dc.ColumnName = "已估驗金額"
        MyTable.Columns.Add(dc)
        '            '工程金額

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "定作人"
        dc.MaxLength = 100
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "承造人"
        dc.MaxLength = 100
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "開工日期"
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "預定竣工日期"
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "實際竣工日期"
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "規定竣工期限"
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "簽約日期"
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "工程完工總價"
        ' The completion price is kept as text even though the fill method defaults a missing
        ' PRICE to "0".
        dc.MaxLength = 16
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "使用執照INDEX_KEY （預留）"
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "使用執照中文"
        dc.MaxLength = 40
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "完工狀態"
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "送件狀態"
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "GUID"
        dc.MaxLength = 40
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.Double")
        dc.ColumnName = "結款金額"
        ' A computed column: each row's value is MONEY_A minus MONEY_B, MONEY_C and MONEY_D, read
        ' from the four Double columns above. Those columns must already exist when this column is
        ' added. The column names inside the expression must match them exactly, so renaming an
        ' amount column also means editing this string.
        dc.Expression = "契約金額 - 非屬營造業營業範圍之承攬金額 - 轉交金額 - 已估驗金額"
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "增加預算金額"
        dc.MaxLength = 26
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "設計人"
        dc.MaxLength = 100
        MyTable.Columns.Add(dc)


        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "工程性質"
        dc.MaxLength = 300
        ' With a 300-character limit, a long list of names from getCLSWORKCLSNATUREName can make
        ' the row add fail.
        MyTable.Columns.Add(dc)

        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        ' Last column. It receives s_CLIS_word after the fill method has wrapped it in the "( 登記證號
        ' : ... )" label.
        dc.ColumnName = "登記證號中文"
        dc.MaxLength = 100
        MyTable.Columns.Add(dc)
    End Sub

    ''' <summary>
    ''' 2016.07.13 for TT-10000110-0000110 修改CLSWORK_T顯示內容，修改4 增加欄位
    ''' 2016.07.22 for TT-10000148-0000470 修改CLSWORK_T顯示內容，增加狀態說明
    ''' </summary>
    Public Sub SetJOSNDataGrid_CLSWork_T(ByVal JS As JArray, ByRef MyTable As DataTable, ByVal iRowCount As Integer, ByVal s_CLIS_word As String, ByVal sCLSWORKCLSNATURE As String)
        ' Adds at most one row, taken from the array element whose index equals iRowCount. If
        ' iRowCount is negative or not less than JS.Count, no element matches and the table stays
        ' empty. Text fields missing from the element become "", and amount fields missing become
        ' "0".
        Dim i As Integer
        Dim CASENO As String            '案件編號  
        Dim SEQNO As String             '異動次數
        Dim USERID As String            '使用者帳號
        Dim CLSUNI As String            '營造業登記證號
        Dim INDEX_KEY As String         '建造執照INDEX_KEY
        Dim LICENSE_DESC As String      '建造執照中文
        Dim WORKNAME As String          '工程名稱
        Dim WORKAREA As String          '工程地點
        Dim MONEY_A As String           '契約金額
        Dim MONEY_B As String           '非屬營造業營業範圍之承攬金額
        Dim MONEY_C As String           '轉交金額
        Dim MONEY_D As String           '已估驗金額
        Dim p01_NAME As String      '定作人
        Dim p04_NAME As String      '承造人
        Dim COMMENCE_DATE As String     '開工日期
        Dim PRE_COMPLETE_DATE As String '預定竣工日 期
        Dim COMPLETE_DATE As String     '實際竣工日期
        Dim VALID_MONTH As String       '規定竣工期限
        Dim SIGN_DATE As String         '簽約日期
        Dim PRICE As String             '工程完工總價
        Dim USE_INDEX_KEY As String     '使用執照INDEX_KEY （預留）
        Dim USE_LICENSE_DESC As String  '使用執照中文
        Dim FINISHED As String          '完工狀態
        Dim SENDED As String            '送件狀態
        Dim Guid As String              'GUID
        Dim MON_HIST_ALL As String      '結款金額(增加預算)
        Dim DESIGN_NAME As String       '設計人
        Dim sCLSWorkCLSNatureDesc As String '工程性質

        ' The project-type names depend only on the flag string, not on the JSON element, so they
        ' are resolved once before the loop.
        Dim sCLSWORKCLSNatureResult As String = getCLSWORKCLSNATUREName(sCLSWORKCLSNATURE)

        For i = 0 To JS.Count() - 1
            ' The loop walks the whole array but only acts on the single matching index; the other
            ' elements are never read.
            If i = iRowCount Then
                ' The indexer returns Nothing when the key is absent from the element, which is
                ' the case each of these checks covers. A key that is present is taken as its
                ' ToString text.
                If JS.Item(i).Item("CASENO") IsNot Nothing Then
                    CASENO = JS.Item(i).Item("CASENO").ToString
                Else
                    CASENO = ""
                End If

                If JS.Item(i).Item("SEQNO") IsNot Nothing Then
                    SEQNO = JS.Item(i).Item("SEQNO").ToString
                Else
                    SEQNO = ""
                End If

                If JS.Item(i).Item("USERID") IsNot Nothing Then
                    USERID = JS.Item(i).Item("USERID").ToString
                Else
                    USERID = ""
                End If

                If JS.Item(i).Item("CLSUNI") IsNot Nothing Then
                    CLSUNI = JS.Item(i).Item("CLSUNI").ToString
                Else
                    CLSUNI = ""
                End If

                If JS.Item(i).Item("INDEX_KEY") IsNot Nothing Then
                    INDEX_KEY = JS.Item(i).Item("INDEX_KEY").ToString
                Else
                    INDEX_KEY = ""
                End If

                If JS.Item(i).Item("LICENSE_DESC") IsNot Nothing Then
                    LICENSE_DESC = JS.Item(i).Item("LICENSE_DESC").ToString
                Else
                    LICENSE_DESC = ""
                End If

                If JS.Item(i).Item("WORKNAME") IsNot Nothing Then
                    WORKNAME = JS.Item(i).Item("WORKNAME").ToString
                Else
                    WORKNAME = ""
                End If

                If JS.Item(i).Item("WORKAREA") IsNot Nothing Then
                    WORKAREA = JS.Item(i).Item("WORKAREA").ToString
                Else
                    WORKAREA = ""
                End If

                If JS.Item(i).Item("MONEY_A") IsNot Nothing Then
                    MONEY_A = JS.Item(i).Item("MONEY_A").ToString
                Else
                    ' A missing amount defaults to "0" rather than "", so the CDbl subtraction
                    ' below and the Double columns still receive numeric text.
                    MONEY_A = "0"
                End If

                If JS.Item(i).Item("MONEY_B") IsNot Nothing Then
                    MONEY_B = JS.Item(i).Item("MONEY_B").ToString
                Else
                    MONEY_B = "0"
                End If

                If JS.Item(i).Item("MONEY_C") IsNot Nothing Then
                    MONEY_C = JS.Item(i).Item("MONEY_C").ToString
                Else
                    MONEY_C = "0"
                End If

                If JS.Item(i).Item("MONEY_D") IsNot Nothing Then
                    MONEY_D = JS.Item(i).Item("MONEY_D").ToString
                Else
                    MONEY_D = "0"
                End If

                If JS.Item(i).Item("p01_NAME") IsNot Nothing Then
                    p01_NAME = JS.Item(i).Item("p01_NAME").ToString
                Else
                    p01_NAME = ""
                End If

                If JS.Item(i).Item("p04_NAME") IsNot Nothing Then
                    p04_NAME = JS.Item(i).Item("p04_NAME").ToString
                Else
                    p04_NAME = ""
                End If

                If JS.Item(i).Item("COMMENCE_DATE") IsNot Nothing Then
                    ' Date fields are expected as seven-digit text: three digits of year, two of
                    ' month, two of day. For example "1050315" becomes "105年03月15日". A value
                    ' shorter than 7 characters makes Substring throw ArgumentOutOfRangeException
                    ' and no row is added.
                    COMMENCE_DATE = JS.Item(i).Item("COMMENCE_DATE").ToString.Substring(0, 3) & "年" & JS.Item(i).Item("COMMENCE_DATE").ToString.Substring(3, 2) & "月" & JS.Item(i).Item("COMMENCE_DATE").ToString.Substring(5, 2) & "日"
                Else
                    COMMENCE_DATE = ""
                End If

                If JS.Item(i).Item("PRE_COMPLETE_DATE") IsNot Nothing Then
                    PRE_COMPLETE_DATE = JS.Item(i).Item("PRE_COMPLETE_DATE").ToString.Substring(0, 3) & "年" & JS.Item(i).Item("PRE_COMPLETE_DATE").ToString.Substring(3, 2) & "月" & JS.Item(i).Item("PRE_COMPLETE_DATE").ToString.Substring(5, 2) & "日"
                Else
                    PRE_COMPLETE_DATE = ""
                End If

                If JS.Item(i).Item("COMPLETE_DATE") IsNot Nothing Then
                    COMPLETE_DATE = JS.Item(i).Item("COMPLETE_DATE").ToString.Substring(0, 3) & "年" & JS.Item(i).Item("COMPLETE_DATE").ToString.Substring(3, 2) & "月" & JS.Item(i).Item("COMPLETE_DATE").ToString.Substring(5, 2) & "日"
                Else
                    COMPLETE_DATE = ""
                End If

                If JS.Item(i).Item("VALID_MONTH") IsNot Nothing Then
                    VALID_MONTH = JS.Item(i).Item("VALID_MONTH").ToString.Substring(0, 3) & "年" & JS.Item(i).Item("VALID_MONTH").ToString.Substring(3, 2) & "月" & JS.Item(i).Item("VALID_MONTH").ToString.Substring(5, 2) & "日"
                Else
                    VALID_MONTH = ""
                End If

                If JS.Item(i).Item("SIGN_DATE") IsNot Nothing Then
                    SIGN_DATE = JS.Item(i).Item("SIGN_DATE").ToString.Substring(0, 3) & "年" & JS.Item(i).Item("SIGN_DATE").ToString.Substring(3, 2) & "月" & JS.Item(i).Item("SIGN_DATE").ToString.Substring(5, 2) & "日"
                Else
                    SIGN_DATE = ""
                End If

                If JS.Item(i).Item("PRICE") IsNot Nothing Then
                    PRICE = JS.Item(i).Item("PRICE").ToString
                Else
                    PRICE = "0"
                End If

                If JS.Item(i).Item("USE_INDEX_KEY") IsNot Nothing Then
                    USE_INDEX_KEY = JS.Item(i).Item("USE_INDEX_KEY").ToString
                Else
                    USE_INDEX_KEY = ""
                End If

                If JS.Item(i).Item("USE_LICENSE_DESC") IsNot Nothing Then
                    USE_LICENSE_DESC = JS.Item(i).Item("USE_LICENSE_DESC").ToString
                Else
                    USE_LICENSE_DESC = ""
                End If

                ' Maps the status code to a "code-label" string for codes "0" to "3". A missing
                ' key is treated as code "0".
                If JS.Item(i).Item("FINISHED") IsNot Nothing Then
                    If JS.Item(i).Item("FINISHED").ToString = "0" Then
                        FINISHED = "0-施工中"
                    ElseIf JS.Item(i).Item("FINISHED").ToString = "1" Then
                        FINISHED = "1-竣工(未註記)"
                    ElseIf JS.Item(i).Item("FINISHED").ToString = "2" Then
                        FINISHED = "2-竣工(已註記)"
                    ElseIf JS.Item(i).Item("FINISHED").ToString = "3" Then
                        FINISHED = "3-終止工程"
                    End If
                Else
                    FINISHED = "0-施工中"
                End If

                ' Code "0" and a missing key both map to the "0-" label, "1" maps to the "1-"
                ' label, and any other value, including unexpected ones, maps to the "2-" label.
                If JS.Item(i).Item("SENDED") IsNot Nothing Then
                    If JS.Item(i).Item("SENDED").ToString = "0" Then
                        SENDED = "0-未送件"
                    ElseIf JS.Item(i).Item("SENDED").ToString = "1" Then
                        SENDED = "1-送件中"
                    Else
                        SENDED = "2-已鎖定"
                    End If
                Else
                    SENDED = "0-未送件"
                End If

                If JS.Item(i).Item("Guid") IsNot Nothing Then
                    Guid = JS.Item(i).Item("Guid").ToString
                Else
                    Guid = ""
                End If

                If JS.Item(i).Item("MON_HIST_ALL") IsNot Nothing Then
                    MON_HIST_ALL = JS.Item(i).Item("MON_HIST_ALL").ToString
                Else
                    MON_HIST_ALL = ""
                End If

                If JS.Item(i).Item("DESIGN_NAME") IsNot Nothing Then
                    DESIGN_NAME = JS.Item(i).Item("DESIGN_NAME").ToString
                Else
                    DESIGN_NAME = ""
                End If

                ' Every added row gets the same project-type text, computed once above from
                ' sCLSWORKCLSNATURE.
                sCLSWorkCLSNatureDesc = sCLSWORKCLSNatureResult

                Dim d As String
                ' Settlement amount as text: with MONEY_A=1000, MONEY_B=100, MONEY_C=50 and
                ' MONEY_D=200, d is "650". CDbl throws InvalidCastException on non-numeric text.
                ' This is the same difference the 結款金額 column expression describes.
                d = CStr(CDbl(MONEY_A) - CDbl(MONEY_B) - CDbl(MONEY_C) - CDbl(MONEY_D))

                ' The label wrapping is done on the parameter inside the loop. That happens only
                ' once, because only one index can match.
                s_CLIS_word = "( 登記證號 : " & s_CLIS_word & " )"
                ' Values are matched to columns purely by position. This 30-value list must follow
                ' the order in SetDataGridPrivate_CLSWork_T: d goes into the 26th column, and
                ' s_CLIS_word goes into the last one.
                MyTable.Rows.Add(CASENO, SEQNO, USERID, CLSUNI, INDEX_KEY, LICENSE_DESC, WORKNAME, WORKAREA, MONEY_A, MONEY_B, MONEY_C, MONEY_D, p01_NAME, p04_NAME, COMMENCE_DATE, PRE_COMPLETE_DATE, COMPLETE_DATE, VALID_MONTH, SIGN_DATE, PRICE, USE_INDEX_KEY, USE_LICENSE_DESC, FINISHED, SENDED, Guid, d, MON_HIST_ALL, DESIGN_NAME, sCLSWorkCLSNatureDesc, s_CLIS_word)

            End If
        Next
    End Sub

    ''' <summary>
    ''' 2016.08.10 for TT-10000171-0000230 線上申報登入後，【目報從業人員】及【我的申報記錄】工程性質中文名稱顯示
    ''' </summary>
    Public Function getCLSWORKCLSNATUREName(ByVal sCLSWORKCLSNATURE As String)
        ' Treats the input as comma-separated flags, where position i set to exactly "1" selects
        ' getName(i). Selected names are joined with "，" in position order, so "0,1,0,1" yields
        ' the names for indexes 1 and 3. Any other text at a position, including " 1" with a
        ' space, selects nothing. A position of 14 or more contributes an empty name.
        Try
            Dim sCLSWORKCLSNatureResult As String = ""
            ' Split on a Nothing argument throws NullReferenceException. The Catch then shows the
            ' message and the function returns Nothing.
            Dim sCLSWORKCLSNatureList() As String = sCLSWORKCLSNATURE.Split(",")
            For i As Integer = 0 To sCLSWORKCLSNatureList.Count - 1
                Dim sCLSWORKCLSNatureName As String = ""
                If sCLSWORKCLSNatureList(i).Equals("1") = True Then
                    sCLSWORKCLSNatureName = getName(i)
                    ' The first selected name is stored without a separator; later ones are
                    ' prefixed with "，", so no leading separator appears.
                    If sCLSWORKCLSNatureResult = "" Then
                        sCLSWORKCLSNatureResult = sCLSWORKCLSNatureName
                    Else
                        sCLSWORKCLSNatureResult = sCLSWORKCLSNatureResult & "，" & sCLSWORKCLSNatureName
                    End If
                End If
            Next
            Return sCLSWORKCLSNatureResult
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' 2016.08.10 for TT-10000171-0000230 線上申報登入後，【目報從業人員】及【我的申報記錄】工程性質中文名稱顯示
    ''' </summary>
    Public Function getName(ByVal sCLSWORKCLSNATURE As Integer)
        Try
            Dim sCLSWORKCLSNatureName As String = ""
            ' Maps a flag position (0 to 13) to its project-type name. Any other index returns "",
            ' so the order of this table must match the order of the flags in the string given to
            ' getCLSWORKCLSNATUREName.
            Select Case sCLSWORKCLSNATURE
                Case 0
                    sCLSWORKCLSNatureName = "建築工程"
                Case 1
                    sCLSWORKCLSNatureName = "土木工程"
                Case 2
                    sCLSWORKCLSNatureName = "鋼構工程"
                Case 3
                    sCLSWORKCLSNatureName = "檔土支撐土方工程"
                Case 4
                    sCLSWORKCLSNatureName = "基礎工程"
                Case 5
                    sCLSWORKCLSNatureName = "施工塔架吊裝及模版工程"
                Case 6
                    sCLSWORKCLSNatureName = "預拌混凝土工程"
                Case 7
                    sCLSWORKCLSNatureName = "營建鑽探工程"
                Case 8
                    sCLSWORKCLSNatureName = "地下管線工程"
                Case 9
                    sCLSWORKCLSNatureName = "帷幕牆工程"
                Case 10
                    sCLSWORKCLSNatureName = "庭園、景觀工程"
                Case 11
                    sCLSWORKCLSNatureName = "環境保護工程"
                Case 12
                    sCLSWORKCLSNatureName = "防水工程"
                Case 13
                    sCLSWORKCLSNatureName = "其他經中央主管機關會同主管機關增訂或變更,並公告之相目"
                Case Else
                    sCLSWORKCLSNatureName = ""
            End Select
            Return sCLSWORKCLSNatureName
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Builds the change-detail table: one summary row folded from every element of the saved
    ''' array, with six columns. Like PrintWork, it shows any exception in a message box and then
    ''' returns Nothing.
    ''' </summary>
    Public Function PrintWorkDetailsCLSWORKINDEXKEY(ByVal sFileName As String) As DataTable
        Try
            Dim FilePath As String
            FilePath = SystemPath & "\TempQueryDownload\"
            Dim sQueryData As String = ReadTextTemp(FilePath + sFileName & ".txt")
            Dim JS As JArray = CType(JsonConvert.DeserializeObject(sQueryData), JArray)

            Dim CLSWORK_T_CLSWORKINDEXKEY As DataTable = New DataTable
            ' The column declaration must precede the fill, which adds its six values by position.
            SetDataGridPrivate_CLSWORKINDEXKEY(CLSWORK_T_CLSWORKINDEXKEY)
            SetJOSNDataGrid_CLSWORKINDEXKEY(JS, CLSWORK_T_CLSWORKINDEXKEY)
            CLSWORK_T_CLSWORKINDEXKEY.TableName = "CLSWORK_T_CLSWORKINDEXKEY"
            Return CLSWORK_T_CLSWORKINDEXKEY
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Function

    ''' <summary>
    ''' 2016.07.29 新增工程異動明細
    ''' </summary>
    Public Sub SetDataGridPrivate_CLSWORKINDEXKEY(ByRef MyTable As DataTable)
        ' Declares the six columns of the change-detail table. Their MaxLength limits are larger
        ' than in the per-case table because joined values from several elements land in them, and
        ' a value over its limit still makes Rows.Add throw.
        Dim dc As DataColumn
        '案件編號
        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "案件編號"
        dc.MaxLength = 20
        MyTable.Columns.Add(dc)

        '異動前資料
        '建造執照中文
        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "建造執照中文"
        dc.MaxLength = 1000
        MyTable.Columns.Add(dc)
        '開工日期
        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "開工日期"
        dc.MaxLength = 40
        MyTable.Columns.Add(dc)
        '預定竣工日期
        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "預定竣工日期"
        dc.MaxLength = 40
        MyTable.Columns.Add(dc)
        '實際竣工日期
        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "實際竣工日期"
        dc.MaxLength = 40
        MyTable.Columns.Add(dc)
        '使用執照中文
        dc = New DataColumn
        dc.DataType = System.Type.GetType("System.String")
        dc.ColumnName = "使用執照中文"
        dc.MaxLength = 300
        MyTable.Columns.Add(dc)
    End Sub

    ''' <summary>
    ''' 2016.07.29 for TT-10000134-0000360 新增工程異動明細    
    ''' </summary>
    Public Sub SetJOSNDataGrid_CLSWORKINDEXKEY(ByVal JS As JArray, ByRef MyTable As DataTable)
        ' Produces exactly one row. For an empty array the row is all blanks. Otherwise CASENO,
        ' COMPLETE_DATE and USE_LICENSE_DESC come from element 0, licence descriptions are joined
        ' across all elements, and commencement and planned completion dates are joined from the
        ' first two elements only.
        Dim i As Integer

        If JS.Count <> 0 Then
            '異動前資料
            Dim CASENO As String            '案件編號
            Dim LICENSE_DESC As String      '建造執照
            Dim COMMENCE_DATE As String     '開工日期
            Dim PRE_COMPLETE_DATE As String '預定竣工日期
            Dim COMPLETE_DATE As String     '實際竣工日期
            Dim USE_LICENSE_DESC As String  '使用執照

            ' The case number is read from element 0 only, so all elements are taken to belong to
            ' the same case.
            If JS.Item(0).Item("CASENO") IsNot Nothing Then
                CASENO = JS.Item(0).Item("CASENO").ToString
            Else
                CASENO = ""
            End If
            Dim Result_LICENSE_DESC As String = ""
            Dim Result_COMMENCE_DATE As String = ""
            Dim Result_PRE_COMPLETE_DATE As String = ""
            ' Each pass converts one element's fields and appends them to the running results; the
            ' per-element variables are overwritten every pass.
            For i = 0 To JS.Count() - 1
                '陣列資料放到Gridview                
                If JS.Item(i).Item("LICENSE_DESC") IsNot Nothing Then
                    LICENSE_DESC = JS.Item(i).Item("LICENSE_DESC").ToString
                Else
                    LICENSE_DESC = ""
                End If
                ' Blank descriptions are skipped when joining. For example, element values "A",
                ' "", "B" give "A，B". A leading blank is also skipped, because an empty result is
                ' simply replaced.
                If Result_LICENSE_DESC = "" Then
                    Result_LICENSE_DESC = LICENSE_DESC
                Else
                    If LICENSE_DESC.Equals("") = True Then
                    Else
                        Result_LICENSE_DESC = Result_LICENSE_DESC & "，" & LICENSE_DESC
                    End If
                End If

                If JS.Item(i).Item("COMMENCE_DATE") IsNot Nothing Then
                    ' Uses the same seven-digit date conversion as the per-case table, so a
                    ' shorter date string throws and the whole table build fails.
                    COMMENCE_DATE = JS.Item(i).Item("COMMENCE_DATE").ToString.Substring(0, 3) & "年" & JS.Item(i).Item("COMMENCE_DATE").ToString.Substring(3, 2) & "月" & JS.Item(i).Item("COMMENCE_DATE").ToString.Substring(5, 2) & "日"
                Else
                    COMMENCE_DATE = ""
                End If
                ' The condition i <= 1 limits these dates to elements 0 and 1, so at most two
                ' dates are joined, for example "105年01月05日，105年06月01日". Dates from later elements
                ' are converted but discarded.
                If i <= 1 Then
                    If Result_COMMENCE_DATE = "" Then
                        Result_COMMENCE_DATE = COMMENCE_DATE
                    Else
                        If COMMENCE_DATE.Equals("") = True Then
                        Else
                            Result_COMMENCE_DATE = Result_COMMENCE_DATE & "，" & COMMENCE_DATE
                        End If
                    End If
                End If


                If JS.Item(i).Item("PRE_COMPLETE_DATE") IsNot Nothing Then
                    PRE_COMPLETE_DATE = JS.Item(i).Item("PRE_COMPLETE_DATE").ToString.Substring(0, 3) & "年" & JS.Item(i).Item("PRE_COMPLETE_DATE").ToString.Substring(3, 2) & "月" & JS.Item(i).Item("PRE_COMPLETE_DATE").ToString.Substring(5, 2) & "日"
                Else
                    PRE_COMPLETE_DATE = ""
                End If

                ' Same two-element limit and blank-skipping rule as the commencement dates.
                If i <= 1 Then
                    If Result_PRE_COMPLETE_DATE = "" Then
                        Result_PRE_COMPLETE_DATE = PRE_COMPLETE_DATE
                    Else
                        If PRE_COMPLETE_DATE.Equals("") = True Then
                        Else
                            Result_PRE_COMPLETE_DATE = Result_PRE_COMPLETE_DATE & "，" & PRE_COMPLETE_DATE
                        End If
                    End If
                End If
            Next

            ' The actual completion date and the usage licence come from element 0 only, not from
            ' a join.
            If JS.Item(0).Item("COMPLETE_DATE") IsNot Nothing Then
                COMPLETE_DATE = JS.Item(0).Item("COMPLETE_DATE").ToString.Substring(0, 3) & "年" & JS.Item(0).Item("COMPLETE_DATE").ToString.Substring(3, 2) & "月" & JS.Item(0).Item("COMPLETE_DATE").ToString.Substring(5, 2) & "日"
            Else
                COMPLETE_DATE = ""
            End If
            If JS.Item(0).Item("USE_LICENSE_DESC") IsNot Nothing Then
                USE_LICENSE_DESC = JS.Item(0).Item("USE_LICENSE_DESC").ToString
            Else
                USE_LICENSE_DESC = ""
            End If

            ' The six values follow the column order declared in
            ' SetDataGridPrivate_CLSWORKINDEXKEY.
            MyTable.Rows.Add(CASENO, Result_LICENSE_DESC, Result_COMMENCE_DATE,
                             Result_PRE_COMPLETE_DATE,
                             COMPLETE_DATE, USE_LICENSE_DESC)
        Else
            ' An empty array still yields one all-blank row, so a report bound to this table
            ' always has a row to show.
            MyTable.Rows.Add("", "", "", "", "", "")
        End If
    End Sub
End Class
