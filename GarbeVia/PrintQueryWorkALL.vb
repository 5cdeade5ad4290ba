' Builds a report DataTable from two JSON arrays saved as text files in the application's
' TempQueryDownload folder. PrintWorkALL reads both files through ReadTextTemp, creates the 19
' columns, then fills rows from the first array and copies summary values from the second array
' onto every row. Only entries whose FINISHED is "0" and SENDED is "1" or "3" are counted,
' totalled and listed. When no entry qualifies, a single placeholder row is written instead.
' Column creation must run before filling, because rows are added by position.
Imports System.Text
Imports System.IO
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Public Class PrintQueryWorkALL

    ''' <summary>
    ''' Base folder for the download files. It is read once, when an instance is created.
    ''' </summary>
    Dim SystemPath As String = Application.StartupPath

    ''' <summary>
    ''' Returns the whole file as one string with the line breaks dropped, because ReadLine strips
    ''' them and the lines are joined directly. This suits JSON, where breaks between tokens carry
    ''' no meaning. Text is decoded with Encoding.Default, so the files must be written in that
    ''' encoding. A missing file raises an exception, which the handler in PrintWorkALL shows.
    ''' </summary>
    Public Function ReadTextTemp(sPathName As String)
        Dim sReadTextTemp As String = ""
        Dim objFile As New System.IO.FileStream(sPathName, System.IO.FileMode.Open)
        Dim objReader As New System.IO.StreamReader(objFile, System.Text.Encoding.Default)

        ' Peek returns -1 at the end of the stream, so an empty file yields an empty string.
        Do While objReader.Peek() > -1
            sReadTextTemp &= objReader.ReadLine()
        Loop

        ' Closing the reader also closes the underlying FileStream and releases the file.
        objReader.Close()

        Return sReadTextTemp
    End Function

    ''' <summary>
    ''' Both arguments are file names without the .txt extension. sFileName holds the entry array
    ''' and sFileName1 holds the array that supplies the summary columns. If any step fails, the
    ''' function shows the error message and returns Nothing, because its result is never assigned
    ''' on that path.
    ''' </summary>
    Public Function PrintWorkALL(ByVal sFileName As String, ByVal sFileName1 As String) As DataTable
        Try
            Dim TempdownloadPath As String = SystemPath & "\TempQueryDownload\"
            Dim str1 As String = ReadTextTemp(TempdownloadPath & sFileName & ".txt")
            Dim _JObj_M As JArray
            ' If the text is a JSON object rather than an array, this cast throws and control
            ' passes to the Catch.
            _JObj_M = CType(JsonConvert.DeserializeObject(str1), JArray)

            Dim str11 As String = ReadTextTemp(TempdownloadPath & sFileName1 & ".txt")
            Dim _JObjCLS As JArray
            _JObjCLS = CType(JsonConvert.DeserializeObject(str11), JArray)

            Dim ds As New DataTable
            ' Columns must exist before filling, because SetJOSNDataGrid_CLSWork_T_ALL adds rows
            ' with positional values.
            SetDataGridPrivate_CLSWork_T_ALL(ds)
            SetJOSNDataGrid_CLSWork_T_ALL(_JObj_M, ds, _JObjCLS)
            ds.TableName = "CLSWORK_T_ALL"

            PrintWorkALL = ds
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Defines the 19 report columns. Their order is the contract with the Rows.Add calls in
    ''' SetJOSNDataGrid_CLSWork_T_ALL, which pass values by position, so inserting, removing or
    ''' reordering a column here needs the same change there. String columns carry a MaxLength, and
    ''' the DataTable rejects a longer value, which aborts the whole fill.
    ''' </summary>
    Sub SetDataGridPrivate_CLSWork_T_ALL(ByRef MyTable As DataTable)

        Dim column As DataColumn = New DataColumn
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "案件編號"
        column.MaxLength = 20
        MyTable.Columns.Add(column)

        column = New DataColumn
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "異動次數"
        column.MaxLength = 10
        MyTable.Columns.Add(column)

        column = New DataColumn
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "使用者帳號"
        column.MaxLength = 40
        MyTable.Columns.Add(column)

        column = New DataColumn
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "營造業登記證號"
        column.MaxLength = 6
        MyTable.Columns.Add(column)

        column = New DataColumn
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "工程名稱"
        column.MaxLength = 200
        MyTable.Columns.Add(column)

        '契約金額
        column = New DataColumn
        ' Double columns are given text values by the fill code, and the DataTable converts them
        ' when the row is added.
        column.DataType = System.Type.GetType("System.Double")
        ' Receives MONEY_A plus MON_HIST_ALL, not the raw MONEY_A.
        column.ColumnName = "契約金額"
        MyTable.Columns.Add(column)

        '非屬營造業營業範圍之承攬金額
        column = New DataColumn
        column.DataType = System.Type.GetType("System.Double")
        column.ColumnName = "非屬營造業營業範圍之承攬金額"
        MyTable.Columns.Add(column)

        '轉交金額
        column = New DataColumn
        column.DataType = System.Type.GetType("System.Double")
        column.ColumnName = "轉交金額"
        MyTable.Columns.Add(column)

        '已估驗金額
        column = New DataColumn
        column.DataType = System.Type.GetType("System.Double")
        column.ColumnName = "已估驗金額"
        MyTable.Columns.Add(column)

        '結款金額
        column = New DataColumn
        column.DataType = System.Type.GetType("System.Double")
        column.ColumnName = "結款金額"
        MyTable.Columns.Add(column)

        '增加預算金額
        column = New DataColumn
        column.DataType = System.Type.GetType("System.Double")
        column.ColumnName = "增加預算金額"
        MyTable.Columns.Add(column)

        '合計A
        column = New DataColumn
        column.DataType = System.Type.GetType("System.Double")
        ' This column and 合計E hold report-wide totals from SUMAE, repeated unchanged on each row.
        column.ColumnName = "合計A"
        MyTable.Columns.Add(column)

        '合計E 
        column = New DataColumn
        column.DataType = System.Type.GetType("System.Double")
        column.ColumnName = "合計E"
        MyTable.Columns.Add(column)

        column = New DataColumn
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "申報年度"
        column.MaxLength = 10
        MyTable.Columns.Add(column)

        '結餘金額累計 
        column = New DataColumn
        ' Receives CLSSUN as text without any prior CDbl, so non-numeric text fails only when the
        ' row is added.
        column.DataType = System.Type.GetType("System.Double")
        column.ColumnName = "結餘金額累計"
        MyTable.Columns.Add(column)

        '淨值
        column = New DataColumn
        column.DataType = System.Type.GetType("System.Double")
        column.ColumnName = "淨值"
        MyTable.Columns.Add(column)

        '可承攬總額 
        column = New DataColumn
        column.DataType = System.Type.GetType("System.Double")
        column.ColumnName = "營造業可承攬總額"
        MyTable.Columns.Add(column)

        'CLSDAT 結算日期 
        column = New DataColumn
        column.DataType = System.Type.GetType("System.String")
        column.ColumnName = "結算日期"
        column.MaxLength = 20
        MyTable.Columns.Add(column)

        column = New DataColumn
        column.DataType = System.Type.GetType("System.String")
        ' Holds text such as "(A  P.12)" built from WORKPAGE1 and WORKPAGE. The limit of 40
        ' applies to the combined text.
        column.ColumnName = "承攬工程手冊頁數"
        column.MaxLength = 40
        MyTable.Columns.Add(column)

    End Sub

    ''' <summary>
    ''' Fills MyTable in the column order of SetDataGridPrivate_CLSWork_T_ALL, with JS as the entry
    ''' array and JS1 as the summary array. The filter FINISHED = "0" with SENDED "1" or "3" appears
    ''' in the counting pass, in the row pass and in SUMAE, so a change to it must be made in all
    ''' three. Each entry needs FINISHED and SENDED keys, since calling ToString on an absent key
    ''' fails.
    ''' </summary>
    Sub SetJOSNDataGrid_CLSWork_T_ALL(JS As JArray, ByRef MyTable As DataTable, JS1 As JArray)
        Dim i As Integer
        Dim j As Integer = 0
        Dim s_CASENO As String
        Dim s_SEQNO As String
        Dim s_USERID As String
        Dim s_CLSUNI As String
        Dim s_WORKNAME As String
        Dim s_MONEY_A As String
        Dim s_MONEY_B As String
        Dim s_MONEY_C As String
        Dim s_MONEY_D As String
        Dim s_MONEY_E As String
        Dim s_MON_HIST_ALL As String
        Dim s_WORKPAGE As String
        Dim s_WORKPAGE1 As String

        Dim SUMA As Double
        Dim SUME As Double

        Dim s_CLSYY As String
        Dim s_CLSSUN As String
        Dim s_CLSTOTAL As String
        Dim s_CLSWORKVAL As String
        Dim s_CLSDAT As String

        ' This first pass only counts the qualifying entries, to choose between real rows and the
        ' placeholder row.
        For i = 0 To JS.Count - 1
            If JS(i).Item("FINISHED").ToString = "0" Then
                If JS(i).Item("SENDED").ToString = "1" Or JS(i).Item("SENDED").ToString = "3" Then
                    j = j + 1
                End If
            End If
        Next

        ' SUMA and SUME start at zero as fresh locals, which SUMAE relies on because it adds to
        ' them. Both totals and the CLS values are computed once here, before any row is built.
        SUMAE(JS, SUMA, SUME)
        getCLSVALUE_T_Q(JS1, s_CLSYY, s_CLSSUN, s_CLSTOTAL, s_CLSWORKVAL, s_CLSDAT)

        If j <> 0 Then
            For i = 0 To JS.Count - 1
                If JS(i).Item("FINISHED").ToString = "0" Then
                    If JS(i).Item("SENDED").ToString = "1" Or JS(i).Item("SENDED").ToString = "3" Then
                        ' Item returns Nothing only for an absent key. A JSON null gives a token
                        ' whose text is empty, so these text fields become "" in both cases.
                        If JS(i).Item("CASENO") IsNot Nothing Then
                            s_CASENO = JS(i).Item("CASENO").ToString
                        Else
                            s_CASENO = ""
                        End If

                        If JS(i).Item("SEQNO") IsNot Nothing Then
                            s_SEQNO = JS(i).Item("SEQNO").ToString
                        Else
                            s_SEQNO = ""
                        End If

                        If JS(i).Item("USERID") IsNot Nothing Then
                            s_USERID = JS(i).Item("USERID").ToString
                        Else
                            s_USERID = ""
                        End If

                        If JS(i).Item("CLSUNI") IsNot Nothing Then
                            s_CLSUNI = JS(i).Item("CLSUNI").ToString
                        Else
                            s_CLSUNI = ""
                        End If

                        If JS(i).Item("WORKNAME") IsNot Nothing Then
                            s_WORKNAME = JS(i).Item("WORKNAME").ToString
                        Else
                            s_WORKNAME = ""
                        End If

                        ' Money fields also fall back to "0" for empty text, so the CDbl calls
                        ' below never see an empty string.
                        If JS(i).Item("MONEY_A") IsNot Nothing AndAlso JS(i).Item("MONEY_A").ToString <> "" Then
                            s_MONEY_A = JS(i).Item("MONEY_A").ToString
                        Else
                            s_MONEY_A = "0"
                        End If

                        If JS(i).Item("MONEY_B") IsNot Nothing AndAlso JS(i).Item("MONEY_B").ToString <> "" Then
                            s_MONEY_B = JS(i).Item("MONEY_B").ToString
                        Else
                            s_MONEY_B = "0"
                        End If

                        If JS(i).Item("MONEY_C") IsNot Nothing AndAlso JS(i).Item("MONEY_C").ToString <> "" Then
                            s_MONEY_C = JS(i).Item("MONEY_C").ToString
                        Else
                            s_MONEY_C = "0"
                        End If

                        If JS(i).Item("MONEY_D") IsNot Nothing AndAlso JS(i).Item("MONEY_D").ToString <> "" Then
                            s_MONEY_D = JS(i).Item("MONEY_D").ToString
                        Else
                            s_MONEY_D = "0"
                        End If

                        If JS(i).Item("MON_HIST_ALL") IsNot Nothing AndAlso JS(i).Item("MON_HIST_ALL").ToString <> "" Then
                            s_MON_HIST_ALL = JS(i).Item("MON_HIST_ALL").ToString
                        Else
                            s_MON_HIST_ALL = "0"
                        End If

                        ' WORKPAGE gets the "P." prefix only when the key is present.
                        If JS(i).Item("WORKPAGE") IsNot Nothing Then
                            s_WORKPAGE = "P." & JS(i).Item("WORKPAGE").ToString & ""
                        Else
                            s_WORKPAGE = ""
                        End If

                        If JS(i).Item("WORKPAGE1") IsNot Nothing Then
                            s_WORKPAGE1 = JS(i).Item("WORKPAGE1").ToString
                        Else
                            s_WORKPAGE1 = ""
                        End If
                        ' Example: WORKPAGE1 "A" with WORKPAGE "12" gives "(A  P.12)". With both
                        ' keys absent, the cell is "(  )".
                        s_WORKPAGE = "(" & s_WORKPAGE1 & "  " & s_WORKPAGE & ")"

                        ' Worked example: MONEY_A 1000, MON_HIST_ALL 200, MONEY_B 100, MONEY_C 50
                        ' and MONEY_D 300 make s_MONEY_A 1200, stored back as text. s_MONEY_E is
                        ' then 1200 - 100 - 50 - 300 = 750, the same amount SUMAE adds to SUME for
                        ' this entry.
                        s_MONEY_A = CDbl(s_MONEY_A) + CDbl(s_MON_HIST_ALL)
                        s_MONEY_E = CDbl(s_MONEY_A) - CDbl(s_MONEY_B) - CDbl(s_MONEY_C) - CDbl(s_MONEY_D)

                        MyTable.Rows.Add(s_CASENO, s_SEQNO, s_USERID, s_CLSUNI, s_WORKNAME, s_MONEY_A, s_MONEY_B, s_MONEY_C, s_MONEY_D, s_MONEY_E, s_MON_HIST_ALL, SUMA, SUME, s_CLSYY, s_CLSSUN, s_CLSTOTAL, s_CLSWORKVAL, s_CLSDAT, s_WORKPAGE)
                    End If
                End If
            Next
        Else
            ' With no qualifying entry, one row named "無工程" is written with zero amounts and zero
            ' totals. It still carries the CLS values read from JS1.
            s_CASENO = ""
            s_SEQNO = ""
            s_USERID = ""
            s_CLSUNI = ""
            s_WORKNAME = "無工程"
            s_MONEY_A = "0"
            s_MONEY_B = "0"
            s_MONEY_C = "0"
            s_MONEY_D = "0"
            s_MON_HIST_ALL = "0"

            SUMA = "0"
            SUME = "0"
            s_WORKPAGE = ""
            s_MONEY_E = CDbl(s_MONEY_A) - CDbl(s_MONEY_B) - CDbl(s_MONEY_C) - CDbl(s_MONEY_D)
            MyTable.Rows.Add(s_CASENO, s_SEQNO, s_USERID, s_CLSUNI, s_WORKNAME, s_MONEY_A, s_MONEY_B, s_MONEY_C, s_MONEY_D, s_MONEY_E, s_MON_HIST_ALL, SUMA, SUME, s_CLSYY, s_CLSSUN, s_CLSTOTAL, s_CLSWORKVAL, s_CLSDAT, s_WORKPAGE)
        End If

    End Sub

    ''' <summary>
    ''' Sums over the same filtered entries. SUMA gains MONEY_A + MON_HIST_ALL, and SUME gains that
    ''' amount minus MONEY_B, MONEY_C and MONEY_D. It adds to the incoming ByRef values rather than
    ''' resetting them, so the caller must pass zeros. Missing or empty amounts count as 0, while
    ''' other non-numeric text makes the conversion throw.
    ''' </summary>
    Sub SUMAE(JS As JArray, ByRef SUMA As Double, ByRef SUME As Double)
        Dim i As Integer
        Dim s_MONEY_A As Double
        Dim s_MONEY_B As Double
        Dim s_MONEY_C As Double
        Dim s_MONEY_D As Double
        Dim s_MON_HIST_ALL As Double

        For i = 0 To JS.Count - 1
            If JS(i).Item("FINISHED").ToString = "0" Then
                If JS(i).Item("SENDED").ToString = "1" Or JS(i).Item("SENDED").ToString = "3" Then
                    If JS(i).Item("MONEY_A") IsNot Nothing AndAlso JS(i).Item("MONEY_A").ToString <> "" Then
                        s_MONEY_A = CDbl(JS(i).Item("MONEY_A"))
                    Else
                        s_MONEY_A = 0
                    End If

                    If JS(i).Item("MONEY_B") IsNot Nothing AndAlso JS(i).Item("MONEY_B").ToString <> "" Then
                        s_MONEY_B = CDbl(JS(i).Item("MONEY_B"))
                    Else
                        s_MONEY_B = 0
                    End If

                    If JS(i).Item("MONEY_C") IsNot Nothing AndAlso JS(i).Item("MONEY_C").ToString <> "" Then
                        s_MONEY_C = CDbl(JS(i).Item("MONEY_C"))
                    Else
                        s_MONEY_C = 0
                    End If

                    If JS(i).Item("MONEY_D") IsNot Nothing AndAlso JS(i).Item("MONEY_D").ToString <> "" Then
                        s_MONEY_D = CDbl(JS(i).Item("MONEY_D"))
                    Else
                        s_MONEY_D = 0
                    End If

                    If JS(i).Item("MON_HIST_ALL") IsNot Nothing AndAlso JS(i).Item("MON_HIST_ALL").ToString <> "" Then
                        ' Unlike the amounts above, which go through CDbl, this value is taken as
                        ' text and converted to Double on assignment.
                        s_MON_HIST_ALL = JS(i).Item("MON_HIST_ALL").ToString
                    Else
                        s_MON_HIST_ALL = "0"
                    End If

                    ' SUMA and SUME both include MON_HIST_ALL, so every row carries the full totals.
                    ' In the example above SUME gains 750.
                    SUMA = SUMA + s_MONEY_A + s_MON_HIST_ALL
                    SUME = SUME + (s_MONEY_A + s_MON_HIST_ALL - s_MONEY_B - s_MONEY_C - s_MONEY_D)
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Copies summary fields from JS into the ByRef outputs. Each entry overwrites the previous
    ''' values, so with several entries the last one wins, and an empty array leaves the outputs as
    ''' they were passed in. A missing CLSYY becomes "", and a missing CLSSUN, CLSTOTAL or
    ''' CLSWORKVAL becomes "0".
    ''' </summary>
    Sub getCLSVALUE_T_Q(JS As JArray, ByRef s_CLSYY As String, ByRef s_CLSSUN As String, ByRef s_CLSTOTAL As String, ByRef s_CLSWORKVAL As String, ByRef s_CLSDAT As String)
        Dim i As Integer
        For i = 0 To JS.Count - 1
            If JS(i).Item("CLSYY") IsNot Nothing Then
                s_CLSYY = JS(i).Item("CLSYY")
            Else
                s_CLSYY = ""
            End If
            If JS(i).Item("CLSSUN") IsNot Nothing Then
                s_CLSSUN = JS(i).Item("CLSSUN")
            Else
                s_CLSSUN = "0"
            End If
            If JS(i).Item("CLSTOTAL") IsNot Nothing Then
                s_CLSTOTAL = JS(i).Item("CLSTOTAL")
            Else
                s_CLSTOTAL = "0"
            End If
            If JS(i).Item("CLSWORKVAL") IsNot Nothing Then
                s_CLSWORKVAL = JS(i).Item("CLSWORKVAL")
            Else
                s_CLSWORKVAL = "0"
            End If
            If JS(i).Item("CLSDAT") IsNot Nothing Then
                s_CLSDAT = JS(i).Item("CLSDAT").ToString
                If s_CLSDAT.Length = 0 Then
                    s_CLSDAT = ""
                Else
                    ' A non-empty CLSDAT must have at least seven characters, split 3-2-2. For
                    ' example, "1120315" becomes "112年03月15日", and shorter text makes Substring
                    ' throw.
                    s_CLSDAT = JS(i).Item("CLSDAT").ToString.Substring(0, 3) & "年" & JS(i).Item("CLSDAT").ToString.Substring(3, 2) & "月" & JS(i).Item("CLSDAT").ToString.Substring(5, 2) & "日"
                End If
            Else
                s_CLSDAT = ""
            End If
        Next
    End Sub

End Class
