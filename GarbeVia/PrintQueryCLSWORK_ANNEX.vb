Imports System.Data
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports System.Windows.Forms

''' <summary>
''' 工程管理系統暨展期一覽及記錄表: the table CLSWORK_ANNEX for fsrp\CLSWORK_ANNEX.frx, built from the
''' selected project of the work list file (no service call).
''' </summary>
Public Class PrintQueryCLSWORK_ANNEX
    ''' <summary>
    ''' The startup folder is captured when the instance is created. Report data files are looked up
    ''' under it.
    ''' </summary>
    Dim SystemPath As String = Application.StartupPath

    ' Column name of the report and the list file's JSON key it comes from, in column order.
    Dim AnnexColumns(,) As String = {
        {"案件編號", "CASENO"}, {"工程名稱", "WORKNAME"}, {"工程地點", "WORKAREA"},
        {"定作人", "p01_NAME"}, {"承造人", "p04_NAME"}, {"設計人", "DESIGN_NAME"},
        {"建造執照中文", "LICENSE_DESC"}, {"簽約日期", "SIGN_DATE"}, {"開工日期", "COMMENCE_DATE"},
        {"預定竣工日期", "PRE_COMPLETE_DATE"}, {"實際竣工日期", "COMPLETE_DATE"}, {"規定竣工期限", "VALID_MONTH"},
        {"使用執照中文", "USE_LICENSE_DESC"}, {"契約金額", "MONEY_A"}}

    ''' <summary>
    ''' Reads TempQueryDownload\&lt;sFileName&gt;.txt as a JSON array and returns a one-row table
    ''' for element iRowCount. If anything throws, the message is shown and the function returns
    ''' Nothing.
    ''' </summary>
    Public Function PrintCLSWORK_ANNEX(ByRef DataGrid As DataGridView, ByVal sFileName As String, ByVal iRowCount As Integer) As DataTable
        Try
            Dim FilePath As String
            FilePath = SystemPath & "\TempQueryDownload\"
            Dim sQueryData As String = New PrintQueryWork().ReadTextTemp(FilePath + sFileName & ".txt")
            ' CType throws when the top-level JSON is not an array, and the catch below shows that
            ' error.
            Dim JS As JArray = CType(JsonConvert.DeserializeObject(sQueryData), JArray)

            Dim CLSWORK_ANNEX As DataTable = New DataTable
            ' Columns must exist before rows are filled, because the rows are filled by column
            ' position.
            SetDataGridPrivate_CLSWORK_ANNEX(CLSWORK_ANNEX)
            SetJOSNDataGrid_CLSWORK_ANNEX(JS, CLSWORK_ANNEX, iRowCount)
            CLSWORK_ANNEX.TableName = "CLSWORK_ANNEX"
            Return CLSWORK_ANNEX
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
        End Try
    End Function

    Public Sub SetDataGridPrivate_CLSWORK_ANNEX(ByRef MyTable As DataTable)
        Dim dc As DataColumn
        ' Column position c matches row c of AnnexColumns. SetJOSNDataGrid_CLSWORK_ANNEX relies on
        ' this when it writes dr(c).
        For c As Integer = 0 To AnnexColumns.GetLength(0) - 1
            dc = New DataColumn
            If AnnexColumns(c, 1) = "MONEY_A" Then
                ' MONEY_A is the only numeric column, and every other column holds text.
                dc.DataType = System.Type.GetType("System.Double")
            Else
                dc.DataType = System.Type.GetType("System.String")
            End If
            dc.ColumnName = AnnexColumns(c, 0)
            MyTable.Columns.Add(dc)
        Next
    End Sub

    ''' <summary>
    ''' One row, from the element at iRowCount. Dates yyyMMdd are shown as yyy年MM月dd日; a missing
    ''' amount is 0.
    ''' </summary>
    Public Sub SetJOSNDataGrid_CLSWORK_ANNEX(ByVal JS As JArray, ByRef MyTable As DataTable, ByVal iRowCount As Integer)
        ' An index outside the array adds no row, so the table comes back with columns but no
        ' data.
        If iRowCount < 0 Or iRowCount >= JS.Count Then Exit Sub
        Dim dr As DataRow = MyTable.NewRow()
        For c As Integer = 0 To AnnexColumns.GetLength(0) - 1
            Dim sValue As String = ""
            ' A key missing from the element leaves the value as "".
            If JS.Item(iRowCount).Item(AnnexColumns(c, 1)) IsNot Nothing Then
                sValue = JS.Item(iRowCount).Item(AnnexColumns(c, 1)).ToString
            End If
            If AnnexColumns(c, 1) = "MONEY_A" Then
                ' "0" replaces an empty amount, because the Double column cannot take "".
                If sValue = "" Then sValue = "0"
            ElseIf AnnexColumns(c, 1).EndsWith("DATE") Or AnnexColumns(c, 1) = "VALID_MONTH" Then
                ' For example, "1120315" becomes "112年03月15日". Values shorter than 7 characters
                ' stay unchanged, and characters after the seventh are dropped.
                If sValue.Length >= 7 Then sValue = sValue.Substring(0, 3) & "年" & sValue.Substring(3, 2) & "月" & sValue.Substring(5, 2) & "日"
            End If
            dr(c) = sValue
        Next
        MyTable.Rows.Add(dr)
    End Sub
End Class
