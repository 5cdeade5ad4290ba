' Builds the DataTables for a work-detail printout from JSON arrays read out of text files under
' TempQueryDownload in the application's startup folder. Each public Print function reads its file
' or files through ReadTextTemp and parses the text into a JArray. It then creates columns with a
' SetDataGridPrivate_ method and fills rows with the matching SetJOSNDataGrid_ method, which adds
' values by position, so each value list must follow its column order. PrintWorkDetails returns
' the changed contract amount through its ByRef s_MON_HIST_ALL_sum, and
' PrintWorkDetailsClsmon_Hist_Q prints that variable in its summary row, so the caller must run
' PrintWorkDetails first for that row to show it. Dates arrive as digit strings and are rebuilt
' with 年, 月 and 日 labels cut at fixed character positions.
Imports System.IO
Imports System.Windows.Forms
Imports Newtonsoft.Json.Linq
Imports Newtonsoft.Json

Public Class PrintQueryWorkDetails
    ''' <summary>
    ''' Base folder for every file read here; the Print functions append
    ''' \TempQueryDownload\&lt;name&gt;.txt, so the name Q1 reads &lt;startup
    ''' folder&gt;\TempQueryDownload\Q1.txt.
    ''' </summary>
    Private SystemPath As String = System.Windows.Forms.Application.StartupPath()

    ''' <summary>
    ''' Returns the whole file as one string, decoded with System.Text.Encoding.Default, so the file
    ''' must be written in that encoding or non-ASCII text such as the Chinese field values comes
    ''' back garbled. With no declared return type the function returns Object holding the string.
    ''' </summary>
    Public Function ReadTextTemp(sPathName As String)
        Dim str As String = ""
        ' FileMode.Open requires the file to exist; a missing file throws FileNotFoundException,
        ' which the calling Print function catches and shows in a message box.
        Dim fs As New FileStream(sPathName, FileMode.Open)
        Dim sr As New StreamReader(fs, System.Text.Encoding.Default)
        ' Peek gives -1 at end of stream, so an empty file returns an empty string. ReadLine drops
        ' the line breaks and the lines are joined with nothing between them, which JSON parsing
        ' tolerates because breaks between tokens are only whitespace.
        While sr.Peek() > -1
            str = str & sr.ReadLine()
        End While
        ' Closing the reader also closes the FileStream it wraps, which releases the file.
        sr.Close()
        Return str
    End Function

    ''' <summary>
    ''' Builds the CLSWORK_T_Details table for one case. sFileName holds the case array (JS) and
    ''' sFileName1 the list array (JS1). iRowCount selects which case element is printed, and
    ''' s_SENDED selects which list entries belong to it by the first character of their SENDED
    ''' value. s_MON_HIST_ALL_sum comes back holding the changed contract amount as text.
    ''' </summary>
    Public Function PrintWorkDetails(ByRef DataGrid As DataGridView, ByVal sFileName As String, ByVal iRowCount As Integer, ByVal sFileName1 As String, ByVal s_MON_HIST_ALL_Count As String, ByVal s_ClsWorkList_T_MONEY As String, ByVal s_SENDED As String, ByRef s_MON_HIST_ALL_sum As String) As DataTable
        Try
            '首先用strings儲存Json讀取的檔案
            Dim prePath As String = SystemPath & "\TempQueryDownload\"
            Dim predata As String = ReadTextTemp(prePath & sFileName & ".txt")
            ' DeserializeObject returns Object and the assignment converts it to JArray, so a file
            ' holding a JSON object rather than an array fails here with InvalidCastException and
            ' ends in the message box.
            Dim json As JArray = JsonConvert.DeserializeObject(predata)

            Dim prePath1 As String = SystemPath & "\TempQueryDownload\"
            Dim predata1 As String = ReadTextTemp(prePath1 & sFileName1 & ".txt")
            ' The second file, read from the same folder, becomes the list array passed to the
            ' fill as JS1.
            Dim json1 As JArray = JsonConvert.DeserializeObject(predata1)

            Dim MyTable As DataTable = New DataTable

            ' Columns must exist before filling because every row is added as a positional list of
            ' 31 values.
            Call SetDataGridPrivate_CLSWork_T_Details(MyTable)
            ' s_MON_HIST_ALL_sum is passed on ByRef and written at the end of the fill, so the
            ' caller's variable changes only when the fill finishes without throwing.
            Call SetJOSNDataGrid_CLSWork_T_Details(json, MyTable, iRowCount, json1, s_MON_HIST_ALL_Count, s_ClsWorkList_T_MONEY, s_SENDED, s_MON_HIST_ALL_sum)
            MyTable.TableName = "CLSWORK_T_Details"

            Return MyTable

        Catch ex As Exception

            ' After the message the function reaches its end without a Return and yields Nothing,
            ' so callers must check for Nothing before using the table.
            MessageBox.Show(ex.Message)

        End Try
    End Function

    '把掛勾金額改寫入資料table內
    Public Function PrintWorkDetailsClsmon_Hist_Q(ByVal sFileName2 As String, ByRef s_MON_HIST_ALL_sum As String) As DataTable
        ' Builds the CLSWORK_T_DetailsMONEY table of budget change entries from sFileName2 and
        ' appends total rows that show s_MON_HIST_ALL_sum. This method only reads that value.
        Try
            '首先用strings儲存Json讀取的檔案
            Dim prePath As String = SystemPath & "\TempQueryDownload\"
            Dim predata As String = ReadTextTemp(prePath & sFileName2 & ".txt")
            Dim json As JArray = JsonConvert.DeserializeObject(predata)

            Dim MyTable As DataTable = New DataTable

            Call SetDataGridPrivate_CLSWork_T_DetailsMyTableMONEY(MyTable)
            Call SetJOSNDataGrid_CLSWork_T_DetailsMONEY(json, MyTable, s_MON_HIST_ALL_sum)
            MyTable.TableName = "CLSWORK_T_DetailsMONEY"

            Return MyTable

        Catch ex As Exception

            ' As in PrintWorkDetails, any failure ends with the message and a Nothing result.
            MessageBox.Show(ex.Message)

        End Try

    End Function
    ''' <summary>
    ''' Defines SEQ, MONEY and MONTYPE in the order SetJOSNDataGrid_CLSWork_T_DetailsMONEY passes
    ''' its values. SEQ has MaxLength 10, and a longer label makes Rows.Add throw.
    ''' </summary>
    Public Sub SetDataGridPrivate_CLSWork_T_DetailsMyTableMONEY(ByRef MyTable As DataTable)

        Dim MyDataColumn As DataColumn

        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "SEQ"
        MyDataColumn.MaxLength = 10
        MyTable.Columns.Add(MyDataColumn)

        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "MONEY"
        MyTable.Columns.Add(MyDataColumn)

        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "MONTYPE"
        MyDataColumn.MaxLength = 26
        MyTable.Columns.Add(MyDataColumn)

    End Sub
    ''' <summary>
    ''' Adds one row per array element in array order and keeps the signed net of all amounts in
    ''' s_MONEYClerical. That net decides whether the two total rows appear.
    ''' </summary>
    Public Sub SetJOSNDataGrid_CLSWork_T_DetailsMONEY(ByVal JS As JArray, ByRef MyTable As DataTable, ByRef s_MON_HIST_ALL_sum As String)

        Dim i As Integer
        Dim s_SEQ, s_MONTYPE As String
        Dim m_MONEY, s_MONEYClerical As Double

        m_MONEY = 0
        s_MONEYClerical = 0
        For i = 0 To JS.Count - 1

            ' The text of MONTYPE is compared, so a JSON number 0 and the string "0" both give 追加,
            ' and any other present value, for example 1, gives 追減.
            If JS(i)("MONTYPE") IsNot Nothing Then
                If JS(i)("MONTYPE").ToString.Equals("0") Then
                    s_MONTYPE = "追加"
                Else
                    s_MONTYPE = "追減"
                End If
            Else
                s_MONTYPE = ""
            End If
            If JS(i)("SEQ") IsNot Nothing Then
                ' Builds the printed label: SEQ 2 with MONTYPE 0 gives 第 2 次追加, which is 8
                ' characters. SEQ values of up to four digits fit the 10-character column, and a
                ' five-digit SEQ with a type makes Rows.Add throw.
                s_SEQ = "第 " & JS(i)("SEQ").ToString & " 次" & s_MONTYPE
            Else
                s_SEQ = ""
            End If
            If JS(i)("MONEY") IsNot Nothing Then
                ' CDbl converts the token, so a MONEY value that cannot be read as a number
                ' throws, and the Print function's catch shows the message.
                m_MONEY = CDbl(JS(i)("MONEY"))
            Else
                m_MONEY = 0
            End If
            ' MONTYPE "0" adds and any other value subtracts. Example: add 200000 and reduce 50000
            ' gives a net of 150000. A missing MONTYPE adds, as 0-追加 does in QueryCLSMON_HIST.
            If JS(i)("MONTYPE") Is Nothing OrElse JS(i)("MONTYPE").ToString.Equals("0") Then
                s_MONEYClerical = s_MONEYClerical + m_MONEY
            Else
                s_MONEYClerical = s_MONEYClerical - m_MONEY
            End If

            ' The row shows the amount unsigned; only the running net applies the sign.
            MyTable.Rows.Add(s_SEQ, m_MONEY, s_MONTYPE)

        Next

        ' A net of exactly 0 adds no total rows even when entries exist, for example adding 100000
        ' and reducing 100000. An empty array leaves the table with no rows at all.
        If s_MONEYClerical = 0 Then
            '不增加列
        Else
            MyTable.Rows.Add("預算追加減合計", s_MONEYClerical, "")
            ' s_MON_HIST_ALL_sum is text going into the Double MONEY column, so the DataTable
            ' converts it and it must hold a number, for example "1050000" as PrintWorkDetails
            ' leaves it.
            MyTable.Rows.Add("變更後契約金額", s_MON_HIST_ALL_sum, "")
        End If

    End Sub


    '把寫入開工日期及預定竣工日期寫入資料table內
    Public Function PrintWorkDetailsgetCLSWORKINDEXKEY_Q(ByVal sFileName3 As String) As DataTable
        ' Builds the CLSWORKINDEXKEY_Q table of start and planned completion dates, with one row
        ' per element of the sFileName3 array.
        Try
            '首先用strings儲存Json讀取的檔案
            Dim prePath As String = SystemPath & "\TempQueryDownload\"
            Dim predata As String = ReadTextTemp(prePath & sFileName3 & ".txt")
            Dim json As JArray = JsonConvert.DeserializeObject(predata)

            Dim MyTable As DataTable = New DataTable

            Call SetDataGridPrivate_CLSWORKINDEXKEY_Q(MyTable)
            Call SetJOSNDataGrid_CLSWORKINDEXKEY_Q(json, MyTable)
            MyTable.TableName = "CLSWORKINDEXKEY_Q"

            Return MyTable

        Catch ex As Exception

            MessageBox.Show(ex.Message)

        End Try

    End Function
    ''' <summary>
    ''' Three string columns of MaxLength 10, in the order the fill passes them. A formatted date
    ''' such as 109年03月15日 is exactly 10 characters, so the date layout cannot grow without raising
    ''' MaxLength.
    ''' </summary>
    Public Sub SetDataGridPrivate_CLSWORKINDEXKEY_Q(ByRef MyTable As DataTable)

        Dim MyDataColumn As DataColumn
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "SEQ"
        MyDataColumn.MaxLength = 10
        MyTable.Columns.Add(MyDataColumn)

        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "COMMENCE_DATE"
        MyDataColumn.MaxLength = 10
        MyTable.Columns.Add(MyDataColumn)

        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "PRE_COMPLETE_DATE"
        MyDataColumn.MaxLength = 10
        MyTable.Columns.Add(MyDataColumn)

    End Sub
    ''' <summary>
    ''' Turns each element's digit-string COMMENCE_DATE and PRE_COMPLETE_DATE into labelled dates
    ''' and adds them with SEQ.
    ''' </summary>
    Public Sub SetJOSNDataGrid_CLSWORKINDEXKEY_Q(ByVal JS As JArray, ByRef MyTable As DataTable)

        Dim i As Integer
        Dim s_SEQ, s_COMMENCE_DATE, s_PRE_COMPLETE_DATE As String
        Dim s_COMMENCE_DATEOrin As String = ""
        Dim s_PRE_COMPLETE_DATEOrin As String = ""

        ' An empty array still yields one row, reading 未開工 with an unset SEQ and a blank
        ' completion date, so the printout is never empty.
        If JS.Count = 0 Then
            MyTable.Rows.Add(s_SEQ, "未開工", "")
        Else
            For i = 0 To JS.Count - 1

                If JS(i)("SEQ") IsNot Nothing Then
                    s_SEQ = JS(i)("SEQ").ToString
                Else
                    s_SEQ = ""
                End If
                If JS(i)("COMMENCE_DATE") IsNot Nothing Then
                    ' An absent key, an empty string or a JSON null value gives a blank date.
                    s_COMMENCE_DATE = JS(i)("COMMENCE_DATE").ToString
                    If s_COMMENCE_DATE.Length = 0 Then
                        s_COMMENCE_DATE = ""
                    Else
                        ' Characters 0–2, 3–4 and 5–6 are placed before 年, 月 and 日, so 1090315
                        ' gives 109年03月15日. A non-empty value shorter than 7 characters throws
                        ' ArgumentOutOfRangeException, and anything after the seventh character is
                        ' dropped.
                        s_COMMENCE_DATE = JS(i)("COMMENCE_DATE").ToString.Substring(0, 3) & "年" & JS(i)("COMMENCE_DATE").ToString.Substring(3, 2) & "月" & JS(i)("COMMENCE_DATE").ToString.Substring(5, 2) & "日"
                    End If

                Else
                    s_COMMENCE_DATE = ""
                End If
                If i <= 1 Then
                    If s_COMMENCE_DATEOrin = "" Then
                        s_COMMENCE_DATEOrin = s_COMMENCE_DATE
                    Else
                        If s_COMMENCE_DATE.Equals("") Then
                            '開工日期為空白不處理
                        Else
                            s_COMMENCE_DATEOrin = s_COMMENCE_DATEOrin + "，" + s_COMMENCE_DATE
                        End If

                    End If
                End If
                If JS(i)("PRE_COMPLETE_DATE") IsNot Nothing Then
                    s_PRE_COMPLETE_DATE = JS(i)("PRE_COMPLETE_DATE").ToString
                    If s_PRE_COMPLETE_DATE.Length = 0 Then
                        s_PRE_COMPLETE_DATE = ""
                    Else
                        ' Uses the same 7-character layout as the start date, with the same
                        ' failure for shorter non-empty values.
                        s_PRE_COMPLETE_DATE = JS(i)("PRE_COMPLETE_DATE").ToString.Substring(0, 3) & "年" & JS(i)("PRE_COMPLETE_DATE").ToString.Substring(3, 2) & "月" & JS(i)("PRE_COMPLETE_DATE").ToString.Substring(5, 2) & "日"
                    End If
                Else
                    s_PRE_COMPLETE_DATE = ""
                End If
                If i <= 1 Then
                    If s_PRE_COMPLETE_DATEOrin = "" Then
                        s_PRE_COMPLETE_DATEOrin = s_PRE_COMPLETE_DATE
                    Else
                        If s_PRE_COMPLETE_DATE.Equals("") Then
                            '完成日期為空白不處理
                        Else
                            s_PRE_COMPLETE_DATEOrin = s_PRE_COMPLETE_DATEOrin + "，" + s_PRE_COMPLETE_DATE
                        End If

                    End If
                End If


                ' One row per element, in array order; a missing SEQ prints blank.
                MyTable.Rows.Add(s_SEQ, s_COMMENCE_DATE, s_PRE_COMPLETE_DATE)

            Next
        End If

    End Sub


    ''' <summary>
    ''' Defines the 31 columns of CLSWORK_T_Details. Every Rows.Add in
    ''' SetJOSNDataGrid_CLSWork_T_Details passes values by position in exactly this order, so
    ''' adding, removing or moving a column means changing those value lists too. Double columns
    ''' convert text passed to them, such as s_MON_HIST_ALL, and string columns throw when a value
    ''' exceeds MaxLength.
    ''' </summary>
    Public Sub SetDataGridPrivate_CLSWork_T_Details(ByRef MyTable As DataTable)

        Dim MyDataColumn As DataColumn

        '案號
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "案件編號"
        MyDataColumn.MaxLength = 20
        MyTable.Columns.Add(MyDataColumn)

        '異動序
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "異動次數"
        MyDataColumn.MaxLength = 10
        MyTable.Columns.Add(MyDataColumn)

        '使用者帳號
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "使用者帳號"
        MyDataColumn.MaxLength = 40
        MyTable.Columns.Add(MyDataColumn)

        '營造業登記證號
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "營造業登記證號"
        ' CLSUNI is written here and must be at most 6 characters, or Rows.Add throws.
        MyDataColumn.MaxLength = 6
        MyTable.Columns.Add(MyDataColumn)

        '工程名稱
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "工程名稱"
        MyDataColumn.MaxLength = 200
        MyTable.Columns.Add(MyDataColumn)

        '工程地點
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "工程地點"
        MyDataColumn.MaxLength = 100
        MyTable.Columns.Add(MyDataColumn)

        '契約金額
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "契約金額"
        ' Receives MONEY_A; the next three Double columns receive MONEY_B, MONEY_C and MONEY_D in
        ' that order.
        MyTable.Columns.Add(MyDataColumn)

        '非屬營造業營業範圍之承攬金額
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "非屬營造業營業範圍之承攬金額"
        MyTable.Columns.Add(MyDataColumn)

        '轉交金額
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "轉交金額"
        MyTable.Columns.Add(MyDataColumn)

        '已估驗金額
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "已估驗金額"
        MyTable.Columns.Add(MyDataColumn)

        '定作人
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "定作人"
        MyDataColumn.MaxLength = 100
        MyTable.Columns.Add(MyDataColumn)

        '承造人
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "承造人"
        MyDataColumn.MaxLength = 100
        MyTable.Columns.Add(MyDataColumn)

        '開工日期
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "開工日期"
        MyDataColumn.MaxLength = 20
        ' Holds either a formatted date or 未開工, depending on which branch of the fill built the
        ' row.
        MyTable.Columns.Add(MyDataColumn)


        '預定竣工日期
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "預定竣工日期"
        MyDataColumn.MaxLength = 20
        MyTable.Columns.Add(MyDataColumn)

        '實際竣工日期
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "實際竣工日期"
        MyDataColumn.MaxLength = 20
        MyTable.Columns.Add(MyDataColumn)

        '規定竣工期限
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "規定竣工期限"
        MyDataColumn.MaxLength = 20
        ' Receives VALID_MONTH, which the fill formats as a full date with a day.
        MyTable.Columns.Add(MyDataColumn)

        '簽約日期
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "簽約日期"
        MyDataColumn.MaxLength = 20
        MyTable.Columns.Add(MyDataColumn)


        '工程完工總價
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "工程完工總價"
        MyDataColumn.MaxLength = 16
        ' Receives PRICE unchanged as text, or "0" when the key is absent, and must be at most 16
        ' characters.
        MyTable.Columns.Add(MyDataColumn)

        '結款金額
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "結款金額"
        ' Holds s_MONEYPay, which takes in the budget change. Example: 契約金額 1000000, 增加預算 50000,
        ' 非屬 100000, 轉交 20000, 已估驗 300000 gives 630000.
        MyTable.Columns.Add(MyDataColumn)

        '增加預算金額
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "增加預算金額"
        ' Receives s_MON_HIST_ALL, which is the text "0" when the value is missing and is
        ' converted to Double by the DataTable.
        MyTable.Columns.Add(MyDataColumn)

        '設計人
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "設計人"
        MyDataColumn.MaxLength = 100
        MyTable.Columns.Add(MyDataColumn)

        'ABC金額
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "ABC金額"
        ' Receives s_MONEYABC, the same sum as 結款金額 but without MONEY_D; with the amounts in the
        ' 結款金額 comment it is 930000.
        MyTable.Columns.Add(MyDataColumn)

        '估驗日期
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "估驗日期"
        MyDataColumn.MaxLength = 10
        ' Holds a list entry's formatted YYYMM, for example 109年03月, and is blank on the header
        ' row.
        MyTable.Columns.Add(MyDataColumn)

        '估驗金額
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "估驗金額"
        ' 0 on the header row, and the entry's MONEY on each detail row.
        MyTable.Columns.Add(MyDataColumn)

        '統一發票號碼
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "統一發票號碼"
        MyDataColumn.MaxLength = 60
        MyTable.Columns.Add(MyDataColumn)

        '未估驗金額
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "未估驗金額"
        ' Its value depends on the row: the header row gets the total of MONEY for entries whose
        ' SENDED starts with 2, detail rows get the running balance s_MONEYClerical, and the row
        ' built when no list entry matches gets s_MONEYMinUfAa.
        MyTable.Columns.Add(MyDataColumn)

        '承攬工程手冊頁數
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "承攬工程手冊頁數"
        MyDataColumn.MaxLength = 100
        ' Receives the combined page text, for example (3  P.12).
        MyTable.Columns.Add(MyDataColumn)

        '增加預算總次數
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Double")
        MyDataColumn.ColumnName = "增加預算總次數"
        ' Receives s_MON_HIST_ALL_Count, which is MONEY_A plus MON_HIST_ALL, the changed contract
        ' amount.
        MyTable.Columns.Add(MyDataColumn)

        '計算已認列金額
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "計算已認列金額"
        MyDataColumn.MaxLength = 26
        ' Receives s_ClsWorkList_T_MONEY exactly as passed in, which must be at most 26
        ' characters.
        MyTable.Columns.Add(MyDataColumn)

        '序號
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.Int32")
        MyDataColumn.ColumnName = "序號"
        ' 0 on the header row and 1, 2 and so on for detail rows. Numbers of entries that get no
        ' row are not reused, so gaps can appear.
        MyTable.Columns.Add(MyDataColumn)

        '原營造業名稱
        MyDataColumn = New DataColumn()
        MyDataColumn.DataType = System.Type.GetType("System.String")
        MyDataColumn.ColumnName = "原營造業名稱"
        MyDataColumn.MaxLength = 60
        ' Receives ORI_CLSNAM in full, which must be at most 60 characters.
        MyTable.Columns.Add(MyDataColumn)

    End Sub
    ''' <summary>
    ''' Fills the details table for case element iRowCount of JS from the list JS1. It first totals
    ''' MONEY for entries whose SENDED starts with 2. For every JS1 entry whose SENDED starts with
    ''' the same character as s_SENDED, it rereads the case fields, adds a header row once and a
    ''' detail row per entry, and lowers a running balance by each entry's MONEY. When no entry
    ''' matches, it adds one row for the case instead. Variables keep their values across passes, so
    ''' every row reuses the last case fields read.
    ''' </summary>
    Public Sub SetJOSNDataGrid_CLSWork_T_Details(ByVal JS As JArray, ByRef MyTable As DataTable, ByVal iRowCount As Integer, ByVal JS1 As JArray, ByVal s_MON_HIST_ALL_Count As String, ByVal s_ClsWorkList_T_MONEY As String, ByVal s_SENDED As String, ByRef s_MON_HIST_ALL_sum As String)

        Dim i, i1 As Integer
        ' Counts matched JS1 entries. 0 means the header row has not been added yet, and after
        ' each match the counter becomes that entry's 序號.
        Dim iSEQCheak As Integer = 0
        Dim s_CASENO, s_SEQNO, s_USERID, s_CLSUNI, s_WORKNAME, s_WORKAREA, s_p01_NAME, s_p04_NAME, s_COMMENCE_DATE, s_PRE_COMPLETE_DATE, s_COMPLETE_DATE, s_VALID_MONTH, s_SIGN_DATE, s_PRICE, s_MON_HIST_ALL As String
        Dim s_MONEY As Double = 0
        Dim s_MONEYABC As Double = 0
        ' MONEY_A to MONEY_D come from the case element and feed 契約金額 through 已估驗金額 as well as
        ' every derived amount.
        Dim MONEY_A, MONEY_B, MONEY_C, MONEY_D, s_MONEYPay As Double
        Dim s_MONEYClerical As Double = 0
        Dim s_MONEYClerical1 As Double = 0
        Dim s_MONEYMinUf As Double = 0
        Dim s_DESIGN_NAME As String
        Dim m_WORKPAGE1, m_WORKPAGE As String
        Dim s_YYYMM, m_TICKET As String
        Dim s_verifyMoneyAll As Double = 0
        ' Becomes True on the first JS1 entry that matches s_SENDED, which decides whether the
        ' no-match branch after the loop runs.
        Dim bCheckAuIsBind As Boolean = False
        Dim s_ORI_CLSNAM As String

        ' Totals MONEY over entries whose SENDED starts with the character 2, whatever s_SENDED
        ' is. For example, entries 2/100000, 2/50000 and 1/80000 give 150000. A missing or empty
        ' MONEY adds nothing.
        For i1 = 0 To JS1.Count - 1

            ' Every JS1 element needs a non-empty SENDED; a missing key or empty text throws here
            ' and ends the fill.
            If JS1(i1)("SENDED").ToString.Substring(0, 1) = "2" Then
                If JS1(i1)("MONEY") IsNot Nothing AndAlso JS1(i1)("MONEY").ToString <> "" Then
                    If s_verifyMoneyAll = 0 Then
                        s_verifyMoneyAll = JS1(i1)("MONEY")
                    Else
                        ' Adding a String to a Double converts the text to a number, so this sums
                        ' amounts rather than joining text.
                        s_verifyMoneyAll = s_verifyMoneyAll + JS1(i1)("MONEY").ToString
                    End If

                Else
                    '無估驗金額不累計

                End If
            End If


        Next

        ' Second pass over JS1: only entries whose SENDED shares its first character with s_SENDED
        ' are printed, in array order, and s_SENDED must not be empty.
        For i1 = 0 To JS1.Count - 1

            If JS1(i1)("SENDED").ToString.Substring(0, 1) = s_SENDED.Substring(0, 1) Then
                bCheckAuIsBind = True
                If s_verifyMoneyAll = 0 Then
                    If JS1(i1)("YYYMM") = "10001" Then
                        If JS1(i1)("MONEY") IsNot Nothing AndAlso JS1(i1)("MONEY").ToString <> "" Then
                            s_MONEYMinUf = JS1(i1)("MONEY")
                        Else
                            s_MONEYMinUf = 0
                        End If
                    Else
                        s_MONEYMinUf = 0
                    End If
                End If

                If JS1(i1)("YYYMM") IsNot Nothing Then
                    s_YYYMM = JS1(i1)("YYYMM")
                    If s_YYYMM.Length = 0 Then
                        s_YYYMM = ""
                    Else
                        ' YYYMM is cut as 3 then 2 characters, so 10903 gives 109年03月. A non-empty
                        ' value shorter than 5 characters throws.
                        s_YYYMM = JS1(i1)("YYYMM").ToString.Substring(0, 3) & "年" & JS1(i1)("YYYMM").ToString.Substring(3, 2) & "月"
                    End If

                Else
                    s_YYYMM = ""
                End If
                If JS1(i1)("MONEY") IsNot Nothing AndAlso JS1(i1)("MONEY").ToString <> "" Then
                    s_MONEY = JS1(i1)("MONEY")
                Else
                    s_MONEY = 0
                End If
                If JS1(i1)("ORI_CLSNAM") IsNot Nothing Then
                    s_ORI_CLSNAM = JS1(i1)("ORI_CLSNAM").ToString
                Else
                    s_ORI_CLSNAM = ""
                End If
                If JS1(i1)("TICKET") IsNot Nothing Then
                    If s_ORI_CLSNAM.Equals("") Then
                        m_TICKET = JS1(i1)("TICKET").ToString
                    Else
                        ' A non-empty ORI_CLSNAM appends its first six characters in brackets:
                        ' TICKET X1 with ORI_CLSNAM ABCDEFGH gives X1 (ABCDEF). A name shorter
                        ' than six characters throws ArgumentOutOfRangeException.
                        m_TICKET = JS1(i1)("TICKET").ToString + " (" + s_ORI_CLSNAM.Substring(0, 6) + ")"
                    End If
                Else
                    m_TICKET = ""
                End If


                ' Walks all of JS but reads only element iRowCount. If iRowCount is not a valid
                ' index, nothing is read and the case fields keep whatever they held, which is
                ' unset on the first pass.
                For i = 0 To JS.Count - 1
                    If i = iRowCount Then
                        If JS(i)("CASENO") IsNot Nothing Then
                            s_CASENO = JS(i)("CASENO").ToString
                        Else
                            s_CASENO = ""
                        End If
                        If JS(i)("SEQNO") IsNot Nothing Then
                            s_SEQNO = JS(i)("SEQNO").ToString
                        Else
                            s_SEQNO = ""
                        End If
                        If JS(i)("USERID") IsNot Nothing Then
                            s_USERID = JS(i)("USERID").ToString
                        Else
                            s_USERID = ""
                        End If
                        If JS(i)("CLSUNI") IsNot Nothing Then
                            s_CLSUNI = JS(i)("CLSUNI").ToString
                        Else
                            s_CLSUNI = ""
                        End If
                        If JS(i)("WORKNAME") IsNot Nothing Then
                            s_WORKNAME = JS(i)("WORKNAME").ToString
                        Else
                            s_WORKNAME = ""
                        End If
                        If JS(i)("WORKAREA") IsNot Nothing Then
                            s_WORKAREA = JS(i)("WORKAREA").ToString
                        Else
                            s_WORKAREA = ""
                        End If
                        If JS(i)("MONEY_A") IsNot Nothing AndAlso JS(i)("MONEY_A").ToString <> "" Then
                            MONEY_A = JS(i)("MONEY_A")
                        Else
                            MONEY_A = 0
                        End If
                        If JS(i)("MONEY_B") IsNot Nothing AndAlso JS(i)("MONEY_B").ToString <> "" Then
                            MONEY_B = JS(i)("MONEY_B")
                        Else
                            MONEY_B = 0
                        End If
                        If JS(i)("MONEY_C") IsNot Nothing AndAlso JS(i)("MONEY_C").ToString <> "" Then
                            MONEY_C = JS(i)("MONEY_C")
                        Else
                            MONEY_C = 0
                        End If
                        If JS(i)("MONEY_D") IsNot Nothing AndAlso JS(i)("MONEY_D").ToString <> "" Then
                            MONEY_D = JS(i)("MONEY_D")
                        Else
                            MONEY_D = 0
                        End If

                        If JS(i)("p01_NAME") IsNot Nothing Then
                            s_p01_NAME = JS(i)("p01_NAME").ToString
                        Else
                            s_p01_NAME = ""
                        End If
                        If JS(i)("p04_NAME") IsNot Nothing Then
                            s_p04_NAME = JS(i)("p04_NAME").ToString
                        Else
                            s_p04_NAME = ""
                        End If
                        If JS(i)("COMMENCE_DATE") IsNot Nothing Then
                            ' A start date that is missing, null or empty prints as 未開工. The other
                            ' dates print as blank.
                            s_COMMENCE_DATE = JS(i)("COMMENCE_DATE").ToString
                            If s_COMMENCE_DATE.Length = 0 Then
                                s_COMMENCE_DATE = "未開工"
                            Else
                                ' Same 7-character layout as the dates in
                                ' SetJOSNDataGrid_CLSWORKINDEXKEY_Q, so 1090315 gives 109年03月15日.
                                s_COMMENCE_DATE = JS(i)("COMMENCE_DATE").ToString.Substring(0, 3) & "年" & JS(i)("COMMENCE_DATE").ToString.Substring(3, 2) & "月" & JS(i)("COMMENCE_DATE").ToString.Substring(5, 2) & "日"
                            End If

                        Else
                            s_COMMENCE_DATE = "未開工"
                        End If
                        If JS(i)("PRE_COMPLETE_DATE") IsNot Nothing Then
                            s_PRE_COMPLETE_DATE = JS(i)("PRE_COMPLETE_DATE").ToString
                            If s_PRE_COMPLETE_DATE.Length = 0 Then
                                s_PRE_COMPLETE_DATE = ""
                            Else
                                s_PRE_COMPLETE_DATE = JS(i)("PRE_COMPLETE_DATE").ToString.Substring(0, 3) & "年" & JS(i)("PRE_COMPLETE_DATE").ToString.Substring(3, 2) & "月" & JS(i)("PRE_COMPLETE_DATE").ToString.Substring(5, 2) & "日"
                            End If

                        Else
                            s_PRE_COMPLETE_DATE = ""
                        End If
                        If JS(i)("COMPLETE_DATE") IsNot Nothing Then
                            s_COMPLETE_DATE = JS(i)("COMPLETE_DATE").ToString
                            If s_COMPLETE_DATE.Length = 0 Then
                                s_COMPLETE_DATE = ""
                            Else
                                s_COMPLETE_DATE = JS(i)("COMPLETE_DATE").ToString.Substring(0, 3) & "年" & JS(i)("COMPLETE_DATE").ToString.Substring(3, 2) & "月" & JS(i)("COMPLETE_DATE").ToString.Substring(5, 2) & "日"
                            End If

                        Else
                            s_COMPLETE_DATE = ""
                        End If

                        If JS(i)("VALID_MONTH") IsNot Nothing Then
                            s_VALID_MONTH = JS(i)("VALID_MONTH").ToString
                            If s_VALID_MONTH.Length = 0 Then
                                s_VALID_MONTH = ""
                            Else
                                ' VALID_MONTH is cut as a full date with a day, not as a year and
                                ' month, so it also needs at least 7 characters when not empty.
                                s_VALID_MONTH = JS(i)("VALID_MONTH").ToString.Substring(0, 3) & "年" & JS(i)("VALID_MONTH").ToString.Substring(3, 2) & "月" & JS(i)("VALID_MONTH").ToString.Substring(5, 2) & "日"
                            End If

                        Else
                            s_VALID_MONTH = ""
                        End If

                        If JS(i)("SIGN_DATE") IsNot Nothing Then
                            s_SIGN_DATE = JS(i)("SIGN_DATE").ToString
                            If s_SIGN_DATE.Length = 0 Then
                                s_SIGN_DATE = ""
                            Else
                                s_SIGN_DATE = JS(i)("SIGN_DATE").ToString.Substring(0, 3) & "年" & JS(i)("SIGN_DATE").ToString.Substring(3, 2) & "月" & JS(i)("SIGN_DATE").ToString.Substring(5, 2) & "日"
                            End If

                        Else
                            s_SIGN_DATE = ""
                        End If

                        If JS(i)("PRICE") IsNot Nothing Then
                            s_PRICE = JS(i)("PRICE").ToString
                        Else
                            ' PRICE stays text. Only an absent key gives "0"; a JSON null gives an
                            ' empty string.
                            s_PRICE = "0"
                        End If

                        ' A missing, null or empty MON_HIST_ALL defaults to "0", because the value is
                        ' used in arithmetic and in Double columns below.
                        If JS(i)("MON_HIST_ALL") IsNot Nothing AndAlso JS(i)("MON_HIST_ALL").ToString <> "" Then
                            s_MON_HIST_ALL = JS(i)("MON_HIST_ALL").ToString
                        Else
                            s_MON_HIST_ALL = "0"
                        End If

                        If JS(i)("DESIGN_NAME") IsNot Nothing Then
                            s_DESIGN_NAME = JS(i)("DESIGN_NAME").ToString
                        Else
                            s_DESIGN_NAME = ""
                        End If

                        If JS(i)("WORKPAGE") IsNot Nothing Then
                            m_WORKPAGE = "P." & JS(i)("WORKPAGE").ToString & ""
                        Else
                            m_WORKPAGE = ""
                        End If
                        If JS(i)("WORKPAGE1") IsNot Nothing Then
                            m_WORKPAGE1 = JS(i)("WORKPAGE1").ToString
                        Else
                            m_WORKPAGE1 = ""
                        End If
                        ' Combines both page values, so WORKPAGE1 3 and WORKPAGE 12 give (3
                        ' P.12); with both keys absent the result is (  ).
                        m_WORKPAGE = "(" & m_WORKPAGE1 & "  " & m_WORKPAGE & ")"

                        ' s_MON_HIST_ALL is text, and + with a Double converts it to a number, so
                        ' both lines are numeric sums.
                        s_MONEYPay = MONEY_A + s_MON_HIST_ALL - MONEY_B - MONEY_C - MONEY_D
                        s_MONEYABC = MONEY_A + s_MON_HIST_ALL - MONEY_B - MONEY_C


                    End If
                Next

                ' Running balance of what remains after each matched entry. The first entry yields
                ' A + hist − B − C − its MONEY − the type-2 total, and each later entry subtracts
                ' only its own MONEY. For example, A 1000000, hist 50000, B 100000, C 20000,
                ' type-2 total 300000 and entries of 200000 then 100000 give 430000, then 330000.
                If iSEQCheak = 0 Then
                    s_MONEYClerical1 = MONEY_A + s_MON_HIST_ALL - MONEY_B - MONEY_C - s_MONEY
                    s_MONEYClerical = s_MONEYClerical1 - s_verifyMoneyAll
                Else
                    s_MONEYClerical = s_MONEYClerical - s_MONEY
                End If


                ' The Double sum is stored back into the String parameter, so 1000000 + 50000
                ' stores 1050000. This text is later handed out through s_MON_HIST_ALL_sum.
                s_MON_HIST_ALL_Count = MONEY_A + s_MON_HIST_ALL '變更後契約金額
                If iSEQCheak = 0 Then
                    Dim s_MONEYMinUfAa As Double = 0
                    If Not s_MONEYMinUf = 0 Then
                        s_MONEYMinUfAa = MONEY_A + s_MON_HIST_ALL - MONEY_B - MONEY_C - s_MONEYMinUf

                    Else
                        s_MONEYMinUfAa = MONEY_A + s_MON_HIST_ALL - MONEY_B - MONEY_C - s_verifyMoneyAll

                    End If
                    ' Header row, added once before the first detail row. It has a blank date, a 0
                    ' amount, no ticket, the type-2 total as 未估驗金額 and 序號 0.
                    MyTable.Rows.Add(s_CASENO, s_SEQNO, s_USERID, s_CLSUNI, s_WORKNAME, s_WORKAREA, MONEY_A, MONEY_B, MONEY_C,
                                             MONEY_D, s_p01_NAME, s_p04_NAME, s_COMMENCE_DATE, s_PRE_COMPLETE_DATE, s_COMPLETE_DATE,
                                             s_VALID_MONTH, s_SIGN_DATE,
                                             s_PRICE, s_MONEYPay,
                                             s_MON_HIST_ALL, s_DESIGN_NAME, s_MONEYABC, "", 0, "", s_verifyMoneyAll, m_WORKPAGE, s_MON_HIST_ALL_Count, s_ClsWorkList_T_MONEY, iSEQCheak, s_ORI_CLSNAM)

                End If

                ' The counter rises for every matched entry, including entries that get no detail
                ' row.
                iSEQCheak = iSEQCheak + 1
                ' An entry with YYYMM 10001 adds no detail row, although its MONEY has already
                ' lowered the balance, so the next row's 序號 skips one.
                If Not JS1(i1)("YYYMM") = "10001" Then
                    MyTable.Rows.Add(s_CASENO, s_SEQNO, s_USERID, s_CLSUNI, s_WORKNAME, s_WORKAREA, MONEY_A, MONEY_B, MONEY_C, MONEY_D,
                                            s_p01_NAME, s_p04_NAME, s_COMMENCE_DATE, s_PRE_COMPLETE_DATE, s_COMPLETE_DATE,
                                            s_VALID_MONTH, s_SIGN_DATE,
                                            s_PRICE, s_MONEYPay,
                                            s_MON_HIST_ALL, s_DESIGN_NAME, s_MONEYABC, s_YYYMM, s_MONEY, m_TICKET, s_MONEYClerical, m_WORKPAGE, s_MON_HIST_ALL_Count, s_ClsWorkList_T_MONEY, iSEQCheak, s_ORI_CLSNAM)

                End If

            End If

        Next

        ' And binds tighter than Or, so this branch runs when JS1 is empty or when no JS1 entry
        ' matched s_SENDED. Exactly one of this branch and the matched rows above applies.
        If JS1.Count = 0 Or JS1.Count >= 1 And bCheckAuIsBind = False Then
            ' Same field reading as in the matched branch, again only for element iRowCount.
            For i = 0 To JS.Count - 1
                If i = iRowCount Then
                    If JS(i)("CASENO") IsNot Nothing Then
                        s_CASENO = JS(i)("CASENO").ToString
                    Else
                        s_CASENO = ""
                    End If
                    If JS(i)("SEQNO") IsNot Nothing Then
                        s_SEQNO = JS(i)("SEQNO").ToString
                    Else
                        s_SEQNO = ""
                    End If
                    If JS(i)("USERID") IsNot Nothing Then
                        s_USERID = JS(i)("USERID").ToString
                    Else
                        s_USERID = ""
                    End If
                    If JS(i)("CLSUNI") IsNot Nothing Then
                        s_CLSUNI = JS(i)("CLSUNI").ToString
                    Else
                        s_CLSUNI = ""
                    End If
                    If JS(i)("WORKNAME") IsNot Nothing Then
                        s_WORKNAME = JS(i)("WORKNAME").ToString
                    Else
                        s_WORKNAME = ""
                    End If
                    If JS(i)("WORKAREA") IsNot Nothing Then
                        s_WORKAREA = JS(i)("WORKAREA").ToString
                    Else
                        s_WORKAREA = ""
                    End If
                    If JS(i)("MONEY_A") IsNot Nothing AndAlso JS(i)("MONEY_A").ToString <> "" Then
                        MONEY_A = JS(i)("MONEY_A")
                    Else
                        MONEY_A = 0
                    End If
                    If JS(i)("MONEY_B") IsNot Nothing AndAlso JS(i)("MONEY_B").ToString <> "" Then
                        MONEY_B = JS(i)("MONEY_B")
                    Else
                        MONEY_B = 0
                    End If
                    If JS(i)("MONEY_C") IsNot Nothing AndAlso JS(i)("MONEY_C").ToString <> "" Then
                        MONEY_C = JS(i)("MONEY_C")
                    Else
                        MONEY_C = 0
                    End If
                    If JS(i)("MONEY_D") IsNot Nothing AndAlso JS(i)("MONEY_D").ToString <> "" Then
                        MONEY_D = JS(i)("MONEY_D")
                    Else
                        MONEY_D = 0
                    End If

                    If JS(i)("p01_NAME") IsNot Nothing Then
                        s_p01_NAME = JS(i)("p01_NAME").ToString
                    Else
                        s_p01_NAME = ""
                    End If
                    If JS(i)("p04_NAME") IsNot Nothing Then
                        s_p04_NAME = JS(i)("p04_NAME").ToString
                    Else
                        s_p04_NAME = ""
                    End If
                    ' Unlike the matched branch, a missing or empty start date prints blank here,
                    ' not 未開工.
                    If JS(i)("COMMENCE_DATE") IsNot Nothing Then
                        s_COMMENCE_DATE = JS(i)("COMMENCE_DATE").ToString
                        If s_COMMENCE_DATE.Length = 0 Then
                            s_COMMENCE_DATE = ""
                        Else
                            s_COMMENCE_DATE = JS(i)("COMMENCE_DATE").ToString.Substring(0, 3) & "年" & JS(i)("COMMENCE_DATE").ToString.Substring(3, 2) & "月" & JS(i)("COMMENCE_DATE").ToString.Substring(5, 2) & "日"
                        End If

                    Else
                        s_COMMENCE_DATE = ""
                    End If
                    If JS(i)("PRE_COMPLETE_DATE") IsNot Nothing Then
                        s_PRE_COMPLETE_DATE = JS(i)("PRE_COMPLETE_DATE").ToString
                        If s_PRE_COMPLETE_DATE.Length = 0 Then
                            s_PRE_COMPLETE_DATE = ""
                        Else
                            s_PRE_COMPLETE_DATE = JS(i)("PRE_COMPLETE_DATE").ToString.Substring(0, 3) & "年" & JS(i)("PRE_COMPLETE_DATE").ToString.Substring(3, 2) & "月" & JS(i)("PRE_COMPLETE_DATE").ToString.Substring(5, 2) & "日"
                        End If

                    Else
                        s_PRE_COMPLETE_DATE = ""
                    End If
                    If JS(i)("COMPLETE_DATE") IsNot Nothing Then
                        s_COMPLETE_DATE = JS(i)("COMPLETE_DATE").ToString
                        If s_COMPLETE_DATE.Length = 0 Then
                            s_COMPLETE_DATE = ""
                        Else
                            s_COMPLETE_DATE = JS(i)("COMPLETE_DATE").ToString.Substring(0, 3) & "年" & JS(i)("COMPLETE_DATE").ToString.Substring(3, 2) & "月" & JS(i)("COMPLETE_DATE").ToString.Substring(5, 2) & "日"
                        End If

                    Else
                        s_COMPLETE_DATE = ""
                    End If

                    If JS(i)("VALID_MONTH") IsNot Nothing Then
                        s_VALID_MONTH = JS(i)("VALID_MONTH").ToString
                        If s_VALID_MONTH.Length = 0 Then
                            s_VALID_MONTH = ""
                        Else
                            s_VALID_MONTH = JS(i)("VALID_MONTH").ToString.Substring(0, 3) & "年" & JS(i)("VALID_MONTH").ToString.Substring(3, 2) & "月" & JS(i)("VALID_MONTH").ToString.Substring(5, 2) & "日"
                        End If

                    Else
                        s_VALID_MONTH = ""
                    End If

                    If JS(i)("SIGN_DATE") IsNot Nothing Then
                        s_SIGN_DATE = JS(i)("SIGN_DATE").ToString
                        If s_SIGN_DATE.Length = 0 Then
                            s_SIGN_DATE = ""
                        Else
                            s_SIGN_DATE = JS(i)("SIGN_DATE").ToString.Substring(0, 3) & "年" & JS(i)("SIGN_DATE").ToString.Substring(3, 2) & "月" & JS(i)("SIGN_DATE").ToString.Substring(5, 2) & "日"
                        End If

                    Else
                        s_SIGN_DATE = ""
                    End If

                    If JS(i)("PRICE") IsNot Nothing Then
                        s_PRICE = JS(i)("PRICE").ToString
                    Else
                        s_PRICE = "0"
                    End If

                    If JS(i)("MON_HIST_ALL") IsNot Nothing AndAlso JS(i)("MON_HIST_ALL").ToString <> "" Then
                        s_MON_HIST_ALL = JS(i)("MON_HIST_ALL").ToString
                    Else
                        s_MON_HIST_ALL = "0"
                    End If

                    If JS(i)("DESIGN_NAME") IsNot Nothing Then
                        s_DESIGN_NAME = JS(i)("DESIGN_NAME").ToString
                    Else
                        s_DESIGN_NAME = ""
                    End If

                    If JS(i)("WORKPAGE") IsNot Nothing Then
                        m_WORKPAGE = "P." & JS(i)("WORKPAGE").ToString & ""
                    Else
                        m_WORKPAGE = ""
                    End If
                    If JS(i)("WORKPAGE1") IsNot Nothing Then
                        m_WORKPAGE1 = JS(i)("WORKPAGE1").ToString
                    Else
                        m_WORKPAGE1 = ""
                    End If
                    m_WORKPAGE = "(" & m_WORKPAGE1 & "  " & m_WORKPAGE & ")"

                    s_MONEYPay = MONEY_A + s_MON_HIST_ALL - MONEY_B - MONEY_C - MONEY_D
                    s_MONEYABC = MONEY_A + s_MON_HIST_ALL - MONEY_B - MONEY_C


                End If
            Next

            If iSEQCheak = 0 Then
                s_MONEYClerical1 = MONEY_A + s_MON_HIST_ALL - MONEY_B - MONEY_C - s_MONEY
                s_MONEYClerical = s_MONEYClerical1
            Else
                s_MONEYClerical = s_MONEYClerical - s_MONEY
            End If


            ' Assigned here too, so s_MON_HIST_ALL_sum gets the changed contract amount even when
            ' no list entry matched.
            s_MON_HIST_ALL_Count = MONEY_A + s_MON_HIST_ALL '變更後契約金額
            If iSEQCheak = 0 Then
                Dim s_MONEYMinUfAa As Double = 0
                If Not s_MONEYMinUf = 0 Then
                    s_MONEYMinUfAa = MONEY_A + s_MON_HIST_ALL - MONEY_B - MONEY_C - s_verifyMoneyAll
                Else
                    s_MONEYMinUfAa = MONEY_A + s_MON_HIST_ALL - MONEY_B - MONEY_C - s_verifyMoneyAll
                End If
                ' The single row for a case with no matching entries has a blank date, a 0 amount,
                ' no ticket and 序號 0. Its 未估驗金額 is A + hist − B − C − type-2 total, so 800000 + 0
                ' − 0 − 50000 − 150000 gives 600000.
                MyTable.Rows.Add(s_CASENO, s_SEQNO, s_USERID, s_CLSUNI, s_WORKNAME, s_WORKAREA, MONEY_A, MONEY_B, MONEY_C,
                                             MONEY_D, s_p01_NAME, s_p04_NAME, s_COMMENCE_DATE, s_PRE_COMPLETE_DATE, s_COMPLETE_DATE,
                                             s_VALID_MONTH, s_SIGN_DATE,
                                             s_PRICE, s_MONEYPay,
                                             s_MON_HIST_ALL, s_DESIGN_NAME, s_MONEYABC, "", 0, "", s_MONEYMinUfAa, m_WORKPAGE, s_MON_HIST_ALL_Count, s_ClsWorkList_T_MONEY, iSEQCheak, s_ORI_CLSNAM)

            End If
        End If

        ' Copies the changed contract amount to the caller. Both branches assign
        ' s_MON_HIST_ALL_Count, so it reflects this call's case whenever the method completes.
        s_MON_HIST_ALL_sum = s_MON_HIST_ALL_Count

    End Sub

End Class
