' Connects a form of work records to the rows of MyDataView, checks what the user typed, and
' prints the current case. SetDataBindings ties each edit control to a column of the view, and
' RemoveDataBindings takes those same bindings off again, so the two are called as a pair. Money
' columns pass through Decimal2Currency and Currency2Decimal, which show them with thousands
' separators and turn them back into decimals. Call_TxtToTableRows and Call_InsToDataView copy
' control text into a table row or into drv. CheckDate is meant to run before that copy and
' returns the first error message it finds. DataStatus, NowRowC and FirstSetDataBindings are form
' state shared with the rest of the class.
Imports System.Data.OleDb   '存取Access的引用
Imports GarbeVia.QueryWork
Imports FastReport.Utils
Imports System.Globalization

Partial Public Class frmnvociWork
    Inherits System.Windows.Forms.Form

#Region "Set Refresh DataGridView"
    ''' <summary>
    ''' Selects the last grid row and makes its seventh cell (index 6) the current cell, which also
    ''' scrolls that row into view. On an empty grid, Rows.Count - 1 is -1 and the row indexer
    ''' throws.
    ''' </summary>
    Public Sub SetRefreshIns()
        ' 選上顯示的項目
        DataGridView1.Rows(DataGridView1.Rows.Count - 1).Selected = True
        DataGridView1.CurrentCell = DataGridView1.Rows(DataGridView1.Rows.Count - 1).Cells(6)
    End Sub
#End Region
#Region "Print Work Content 列印工作內容"
    ''' <summary>
    ''' Remembers the current row, hands the case fields and the grid itself to frmPrint, and shows
    ''' it as a modal dialog. Afterwards it reloads the grid and selects the remembered row again,
    ''' so the user comes back to the same record position.
    ''' </summary>
    Private Sub ButPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButPrint.Click
        ' 列印工程內容
        Dim frmPrinf As New frmPrint()

        Try
            ' CurrentRow is Nothing when the grid has no current row, so reading .Index throws.
            ' The empty Catch then leaves NowRowC at whatever value it held before.
            Try
                NowRowC = DataGridView1.CurrentRow.Index
            Catch exx As Exception
            End Try
            frmPrinf.WorkCASENO = EdtCASENO.Text
            frmPrinf.CLSUNI_NAME = CLSUNI_NAME
            frmPrinf.WorkSEQNO = EdtSEQNO.Text
            frmPrinf.WorkUSERID = EdtWorkUSERID.Text

            frmPrinf.WorkCLSUNI = WorkCLSUNI
            ' The grid object itself is passed, not a copy of its rows, so the print form reads
            ' the rows as they are shown at this moment.
            frmPrinf.PrintDataGridView = DataGridView1
            frmPrinf.sDataFileName = sDataFileName
            frmPrinf.WorkOpenDate = edtcommence_date.Text
            frmPrinf.SENDED = EdtSENDEDc.Text  '送件狀態
            frmPrinf.Owner = Me
            frmPrinf.ShowDialog()
        Catch ex As Exception
            MessageBox.Show(ex.Message)
        Finally
            ' The Finally block runs whether ShowDialog succeeded or threw, so the dialog is
            ' always closed and disposed, and this form is shown again.
            frmPrinf.Close()
            frmPrinf.Dispose()
            frmPrinf = Nothing
            Show()
        End Try

        ' DataStatus is set before the reload, so handlers that test it, such as
        ' CombFINISHED_SelectedIndexChanged, don't take their update-mode path during the refill.
        DataStatus = DataType.othen

        cQueryWork.ClearDataGrid(DataGridView1)

        GetQueryDataToDataGridView()

        ' The reloaded grid may have fewer rows than before. An index of NowRowC past the end
        ' throws here, and the empty Catch leaves the selection wherever the reload put it.
        Try
            DataGridView1.Rows(NowRowC).Selected = True
            DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(6)
        Catch Ex As Exception
        End Try
    End Sub
#End Region
#Region "Databinding format 千分號"
    ''' <summary>
    ''' Format handler for the money bindings. It turns the column value into text with thousands
    ''' separators and no decimals. For example, 1234567.6 is rounded and shown as "1,234,568". When
    ''' the value can't be converted to Decimal, a message is shown and cevent.Value is left
    ''' unchanged.
    ''' </summary>
    Private Sub Decimal2Currency(ByVal sender As System.Object, _
   ByVal cevent As System.Windows.Forms.ConvertEventArgs)
        Try
            cevent.Value = CDec(cevent.Value).ToString("#,0", _
           CultureInfo.InvariantCulture)

        Catch ex As Exception
            MessageBox.Show("輸入非數字或全形數字,請重新輸入正確數字!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' Parse handler that reverses Decimal2Currency. NumberStyles.Currency accepts group
    ''' separators, a decimal point and a currency symbol. With a Nothing provider the current
    ''' culture is used, so "1,234,568" becomes 1234568D. If parsing fails, a message is shown and
    ''' the typed text stays as the value handed back to the binding.
    ''' </summary>
    Private Sub Currency2Decimal(ByVal sender As System.Object, _
   ByVal cevent As System.Windows.Forms.ConvertEventArgs)
        Try
            cevent.Value = Decimal.Parse(cevent.Value.ToString(), _
            NumberStyles.Currency, Nothing)
        Catch ex As Exception
            MessageBox.Show("輸入非數字或全形數字,請重新輸入正確數字!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
#End Region
#Region "Databinding"
    ''' <summary>
    ''' Binds each control's Text to a column of MyDataView, so the controls follow the current row
    ''' of the view's currency manager. A control can't hold two Text bindings, so this runs once
    ''' per binding cycle, with RemoveDataBindings undoing it.
    ''' </summary>
    Public Sub SetDataBindings()
        EdtWORKNAME.DataBindings.Add("Text", MyDataView, "工程名稱")
        EdtWORKAREA.DataBindings.Add("Text", MyDataView, "工程地點")
        EdtP01_NAME.DataBindings.Add("Text", MyDataView, "定作人")
        EdtP04_NAME.DataBindings.Add("Text", MyDataView, "承造人")
        EdtLICENSE_DESC.DataBindings.Add("Text", MyDataView, "建造執照中文")
        edtcommence_date.DataBindings.Add("Text", MyDataView, "開工日期")
        edtsign_date.DataBindings.Add("Text", MyDataView, "簽約日期")
        ' Two controls are bound to the same column. EdtSENDEDc holds the raw stored text, such as
        ' "0-未送件", and EdtSENDED is the list whose index is taken from that text's first
        ' character.
        EdtSENDED.DataBindings.Add("Text", MyDataView, "送件狀態")
        EdtSENDEDc.DataBindings.Add("Text", MyDataView, "送件狀態")
        ' Reads the leading digit of the bound text, so "0-未送件" gives index 0. This runs only
        ' once, at binding time, for the row that is current then. Empty text makes Substring
        ' throw, and a non-digit first character makes CType throw.
        EdtSENDED.SelectedIndex = CType(EdtSENDEDc.Text.Substring(0, 1), Integer)
        edtpre_complete_date.DataBindings.Add("Text", MyDataView, "預定竣工日期")
        EdtCOMPLETE_DATE.DataBindings.Add("Text", MyDataView, "實際竣工日期")
        EdtVALID_MONTH.DataBindings.Add("Text", MyDataView, "規定竣工期限")

        ' A Binding object is built by hand so its Format and Parse events can be hooked. Table to
        ' box goes through Decimal2Currency, and box to table goes through Currency2Decimal. The
        ' same pattern repeats for each money field below.
        Dim customerBinding1 As New Binding("Text", MyDataView, "契約金額")
        AddHandler customerBinding1.Format, AddressOf Decimal2Currency
        AddHandler customerBinding1.Parse, AddressOf Currency2Decimal
        edtmoney_a.DataBindings.Add(customerBinding1)

        Dim customerBinding2 As New Binding("Text", MyDataView, "非屬營造業營業範圍之承攬金額")
        AddHandler customerBinding2.Format, AddressOf Decimal2Currency
        AddHandler customerBinding2.Parse, AddressOf Currency2Decimal
        edtmoney_b.DataBindings.Add(customerBinding2)

        Dim customerBinding3 As New Binding("Text", MyDataView, "轉交金額")
        AddHandler customerBinding3.Format, AddressOf Decimal2Currency
        AddHandler customerBinding3.Parse, AddressOf Currency2Decimal
        edtmoney_c.DataBindings.Add(customerBinding3)

        Dim customerBinding4 As New Binding("Text", MyDataView, "已估驗金額")
        AddHandler customerBinding4.Format, AddressOf Decimal2Currency
        AddHandler customerBinding4.Parse, AddressOf Currency2Decimal
        edtmoney_d.DataBindings.Add(customerBinding4)

        Dim customerBinding5 As New Binding("Text", MyDataView, "結餘金額")
        AddHandler customerBinding5.Format, AddressOf Decimal2Currency
        AddHandler customerBinding5.Parse, AddressOf Currency2Decimal
        edtmoney_e.DataBindings.Add(customerBinding5)

        CombFINISHED.DataBindings.Add("Text", MyDataView, "完工狀態")
        CombFINISHEDc.DataBindings.Add("Text", MyDataView, "完工狀態")
        ' Same scheme as EdtSENDED: CombFINISHEDc carries the stored text, and its first digit
        ' picks CombFINISHED's index. Setting SelectedIndex here also raises
        ' CombFINISHED_SelectedIndexChanged.
        CombFINISHED.SelectedIndex = CType(CombFINISHEDc.Text.Substring(0, 1), Integer)

        Dim customerBinding6 As New Binding("Text", MyDataView, "工程完工總價")
        AddHandler customerBinding6.Format, AddressOf Decimal2Currency
        AddHandler customerBinding6.Parse, AddressOf Currency2Decimal
        EdtPRICE.DataBindings.Add(customerBinding6)

        EdtUSE_INDEX_KEY.DataBindings.Add("Text", MyDataView, "使用執照中文")
        EdtCASENO.DataBindings.Add("Text", MyDataView, "案件編號")
        EdtSEQNO.DataBindings.Add("Text", MyDataView, "異動次數")
        EdtWorkUSERID.DataBindings.Add("Text", MyDataView, "使用者帳號")
        EdtCLSUNI.DataBindings.Add("Text", MyDataView, "營造業登記證號")
        EdtCLSYY.DataBindings.Add("Text", MyDataView, "增加預算金額")
        CombCLSNATURE.DataBindings.Add("Text", MyDataView, "工程性質")
        CombCLSNATUREc.DataBindings.Add("Text", MyDataView, "工程性質")
        ' The first digit of the stored text in CombCLSNATUREc picks CombCLSNATURE's index, in the
        ' same way as the other two code lists.
        CombCLSNATURE.SelectedIndex = CType(CombCLSNATUREc.Text.Substring(0, 1), Integer)

        EdtDESIGN_NAME.DataBindings.Add("Text", MyDataView, "設計人")
        EdtWORKPAGE.DataBindings.Add("Text", MyDataView, "承攬工程手冊頁數")
        EdtWORKPAGE1.DataBindings.Add("Text", MyDataView, "表之附冊別")

        ' Set only after every binding above was added, so an exception part-way through leaves it
        ' unset.
        FirstSetDataBindings = True
    End Sub
#End Region

#Region "Call TxtData To DataGridView"
    ''' <summary>
    ''' iRow is a position in MyDataView.Table.Rows. That is the table's own row order, not the
    ''' order the view is sorted or filtered in.
    ''' </summary>
    Public Sub Call_TxtToTableRows(ByVal iRow As Integer)
        '具體實作傳值
        MyDataView.Table.Rows(iRow).Item("工程名稱") = EdtWORKNAME.Text
        ' Copies each control's text into the table row by column name. 營造業登記證號 and 結餘金額 are not
        ' written here.
        MyDataView.Table.Rows(iRow).Item("工程地點") = EdtWORKAREA.Text
        MyDataView.Table.Rows(iRow).Item("定作人") = EdtP01_NAME.Text
        MyDataView.Table.Rows(iRow).Item("承造人") = EdtP04_NAME.Text
        MyDataView.Table.Rows(iRow).Item("建造執照中文") = EdtLICENSE_DESC.Text
        MyDataView.Table.Rows(iRow).Item("開工日期") = edtcommence_date.Text
        MyDataView.Table.Rows(iRow).Item("簽約日期") = edtsign_date.Text

        ' The send status comes from the hidden raw text box EdtSENDEDc. In contrast, 完工狀態 and
        ' 工程性質 below take the displayed text of their combo boxes.
        MyDataView.Table.Rows(iRow).Item("送件狀態") = EdtSENDEDc.Text

        MyDataView.Table.Rows(iRow).Item("預定竣工日期") = edtpre_complete_date.Text
        MyDataView.Table.Rows(iRow).Item("實際竣工日期") = EdtCOMPLETE_DATE.Text
        MyDataView.Table.Rows(iRow).Item("規定竣工期限") = EdtVALID_MONTH.Text
        ' The money boxes hold Decimal2Currency's output, so the text written here carries
        ' thousands separators, for example "1,234,568".
        MyDataView.Table.Rows(iRow).Item("契約金額") = edtmoney_a.Text
        MyDataView.Table.Rows(iRow).Item("非屬營造業營業範圍之承攬金額") = edtmoney_b.Text
        MyDataView.Table.Rows(iRow).Item("轉交金額") = edtmoney_c.Text
        MyDataView.Table.Rows(iRow).Item("已估驗金額") = edtmoney_d.Text

        MyDataView.Table.Rows(iRow).Item("完工狀態") = CombFINISHED.Text

        MyDataView.Table.Rows(iRow).Item("工程完工總價") = EdtPRICE.Text
        MyDataView.Table.Rows(iRow).Item("使用執照中文") = EdtUSE_INDEX_KEY.Text
        MyDataView.Table.Rows(iRow).Item("案件編號") = EdtCASENO.Text
        MyDataView.Table.Rows(iRow).Item("異動次數") = EdtSEQNO.Text
        MyDataView.Table.Rows(iRow).Item("使用者帳號") = EdtWorkUSERID.Text
        MyDataView.Table.Rows(iRow).Item("增加預算金額") = EdtCLSYY.Text
        MyDataView.Table.Rows(iRow).Item("工程性質") = CombCLSNATURE.Text
        MyDataView.Table.Rows(iRow).Item("設計人") = EdtDESIGN_NAME.Text
        MyDataView.Table.Rows(iRow).Item("承攬工程手冊頁數") = EdtWORKPAGE.Text
        MyDataView.Table.Rows(iRow).Item("表之附冊別") = EdtWORKPAGE1.Text
    End Sub
#End Region

#Region "This Call Before Insert New Record 寫入資料庫前給預設值的初始化"
    ''' <summary>
    ''' Fills drv from the form before a new record is saved. Typed fields are copied, while status,
    ''' case number, change count, price and nature get fixed starting values whatever the controls
    ''' show.
    ''' </summary>
    Public Sub Call_InsToDataView()
        drv.Item("工程名稱") = EdtWORKNAME.Text
        drv.Item("工程地點") = EdtWORKAREA.Text
        drv.Item("定作人") = EdtP01_NAME.Text
        drv.Item("承造人") = EdtP04_NAME.Text
        drv.Item("建造執照中文") = EdtLICENSE_DESC.Text
        drv.Item("開工日期") = edtcommence_date.Text
        drv.Item("簽約日期") = edtsign_date.Text
        ' A new record always starts as not sent, regardless of what EdtSENDED shows.
        drv.Item("送件狀態") = "0-未送件"
        drv.Item("預定竣工日期") = edtpre_complete_date.Text
        drv.Item("實際竣工日期") = EdtCOMPLETE_DATE.Text
        drv.Item("規定竣工期限") = EdtVALID_MONTH.Text
        ' A blank money box is written as "0" rather than an empty string. This applies only to
        ' amounts A to D; 結餘金額 is not written here.
        If edtmoney_a.Text.Equals("") Then
            drv.Item("契約金額") = "0"
        Else
            drv.Item("契約金額") = edtmoney_a.Text
        End If
        If edtmoney_b.Text.Equals("") Then
            drv.Item("非屬營造業營業範圍之承攬金額") = "0"
        Else
            drv.Item("非屬營造業營業範圍之承攬金額") = edtmoney_b.Text
        End If
        If edtmoney_c.Text.Equals("") Then
            drv.Item("轉交金額") = "0"
        Else
            drv.Item("轉交金額") = edtmoney_c.Text
        End If
        If edtmoney_d.Text.Equals("") Then
            drv.Item("已估驗金額") = "0"
        Else
            drv.Item("已估驗金額") = edtmoney_d.Text
        End If
        drv.Item("完工狀態") = "0-施工中"
        drv.Item("工程完工總價") = "0"
        drv.Item("使用執照中文") = EdtUSE_INDEX_KEY.Text
        ' The case number and change count are fixed values for every new record, not what
        ' EdtCASENO and EdtSEQNO show.
        drv.Item("案件編號") = "999999999999"
        drv.Item("異動次數") = "0"
        ' User ID and registration number come from the form fields WorkUSERID and WorkCLSUNI, not
        ' from the bound text boxes.
        drv.Item("使用者帳號") = WorkUSERID
        drv.Item("營造業登記證號") = WorkCLSUNI
        drv.Item("設計人") = EdtDESIGN_NAME.Text
        drv.Item("工程性質") = "0-建築工程"
        drv.Item("承攬工程手冊頁數") = EdtWORKPAGE.Text
        drv.Item("表之附冊別") = EdtWORKPAGE1.Text

        ' Commits the values set through drv. Until EndEdit is called, they are only a pending
        ' edit of that row.
        drv.EndEdit()
    End Sub
#End Region
#Region "Check Empty String"
    ''' <summary>
    ''' Runs the checks in a fixed order. Each check is guarded by RetError being empty, so the
    ''' first failure wins, its control gets focus, and its message is returned. An empty string
    ''' means every check passed.
    ''' </summary>
    Public Function CheckDate() As String
        Dim RetError As String = ""
        If RetError.Equals("") Then
            If Not edtcommence_date.Text.Equals("") Then
                ' Empty is allowed for this date. When it is filled, it must be numeric, pass
                ' CheckInputCharType, be 7 digits and form a real date. An exception (a number CInt
                ' cannot take, such as 1234E56) counts as not a date.
                Try
                    If Not IsNumeric(edtcommence_date.Text) Then
                        RetError = "開工日期 : 輸入非數字資料"
                        edtcommence_date.Focus()
                    ElseIf Not cWorkLib.CheckInputCharType(edtcommence_date.Text) Then
                        RetError = "開工日期 : 輸入非數字資料含有全形數字資料"
                        edtcommence_date.Focus()
                    Else
                        If edtcommence_date.Text.Length = 7 Then
                            Dim s As String
                            ' Takes the first three digits as a year number, adds 1911, and
                            ' appends the four digits for month and day. For "1120305": 112 + 1911
                            ' = 2023, giving "20230305", which is formatted as "2023/03/05" and
                            ' accepted by IsDate. "1120230" becomes "2023/02/30" and is rejected.
                            s = Format(CInt((CInt(edtcommence_date.Text.Substring(0, 3)) + 1911) & edtcommence_date.Text.Substring(3, 4)), "0000/00/00")
                            If Not IsDate(s) Then
                                RetError = "開工日期 : 輸入非日期資料"
                                edtcommence_date.Focus()
                            End If
                        Else
                            RetError = "開工日期 : 輸入日期碼數不足,日期須輸入7碼"
                            edtcommence_date.Focus()
                        End If
                    End If
                Catch ex As Exception
                    RetError = "開工日期 : 輸入非日期資料"
                    edtcommence_date.Focus()
                End Try
            End If
        End If
        If RetError.Equals("") Then
            If Not edtpre_complete_date.Text.Equals("") Then
                Try
                    If Not IsNumeric(edtpre_complete_date.Text) Then
                        RetError = "預定竣工日期 : 輸入非數字資料"
                        edtpre_complete_date.Focus()
                    ElseIf Not cWorkLib.CheckInputCharType(edtpre_complete_date.Text) Then
                        RetError = "預定竣工日期 : 輸入非數字資料含有全形數字資料"
                        edtpre_complete_date.Focus()
                    Else
                        If edtpre_complete_date.Text.Length = 7 Then
                            Dim s As String
                            ' Same conversion as for the commence date. For example, "1131231"
                            ' becomes "2024/12/31".
                            s = Format(CInt((CInt(edtpre_complete_date.Text.Substring(0, 3)) + 1911) & edtpre_complete_date.Text.Substring(3, 4)), "0000/00/00")
                            If Not IsDate(s) Then
                                RetError = "預定竣工日期 : 輸入非日期資料"
                                edtpre_complete_date.Focus()
                            End If
                        Else
                            RetError = "預定竣工日期 : 輸入日期碼數不足,日期須輸入7碼"
                            edtpre_complete_date.Focus()
                        End If
                    End If
                Catch ex As Exception
                    RetError = "預定竣工日期 : 輸入非日期資料"
                    edtpre_complete_date.Focus()
                End Try
            End If
        End If
        If RetError.Equals("") Then
            If Not EdtCOMPLETE_DATE.Text.Equals("") Then
                Try
                    If Not IsNumeric(EdtCOMPLETE_DATE.Text) Then
                        RetError = "實際竣工日期 : 輸入非數字資料"
                        EdtCOMPLETE_DATE.Focus()
                    ElseIf Not cWorkLib.CheckInputCharType(EdtCOMPLETE_DATE.Text) Then
                        RetError = "實際竣工日期 : 輸入非數字資料含有全形數字資料"
                        EdtCOMPLETE_DATE.Focus()
                    Else
                        If EdtCOMPLETE_DATE.Text.Length = 7 Then
                            Dim s As String
                            ' Same conversion again. An input of 7 digits with month 13, such as
                            ' "1121301", gives "2023/13/01", which IsDate rejects.
                            s = Format(CInt((CInt(EdtCOMPLETE_DATE.Text.Substring(0, 3)) + 1911) & EdtCOMPLETE_DATE.Text.Substring(3, 4)), "0000/00/00")
                            If Not IsDate(s) Then
                                RetError = "實際竣工日期 : 輸入非日期資料"
                                EdtCOMPLETE_DATE.Focus()
                            End If
                        Else
                            RetError = "實際竣工日期 : 輸入日期碼數不足,日期須輸入7碼"
                            EdtCOMPLETE_DATE.Focus()
                        End If
                    End If
                Catch ex As Exception
                    RetError = "實際竣工日期 : 輸入非日期資料"
                    EdtCOMPLETE_DATE.Focus()
                End Try
            End If
        End If
        ' The page count is required. When filled, it must be numeric and pass CheckInputCharType.
        ' Any exception from these checks is swallowed, and the field is then treated as passing.
        If RetError.Equals("") Then
            If Not EdtWORKPAGE.Text.Equals("") Then
                Try
                    If Not IsNumeric(EdtWORKPAGE.Text) Then
                        RetError = "承攬手冊頁數 : 輸入非數字資料"
                        EdtWORKPAGE.Focus()
                    ElseIf Not cWorkLib.CheckInputCharType(EdtWORKPAGE.Text) Then
                        RetError = "承攬手冊頁數 : 輸入非數字資料含有全形數字資料"
                        EdtWORKPAGE.Focus()
                    End If
                Catch ex As Exception
                End Try
            Else
                If EdtWORKPAGE.Text.Equals("") Then
                    RetError = "承攬手冊頁數 : 不可為空白!!"
                    EdtWORKPAGE.Focus()
                End If
            End If
        End If
        If RetError.Equals("") Then
            ' Only when CombFINISHED is at index 1 or 2 must the completion price be numeric, pass
            ' CheckInputCharType, and not be exactly "0". At other indexes, EdtPRICE isn't checked
            ' at all.
            If CombFINISHED.SelectedIndex = 1 Or CombFINISHED.SelectedIndex = 2 Then
                Try
                    If Not IsNumeric(EdtPRICE.Text) Then
                        RetError = "工程完工總價 : 輸入非數字資料"
                        EdtPRICE.Focus()
                    ElseIf Not cWorkLib.CheckInputCharType(EdtPRICE.Text) Then
                        RetError = "工程完工總價 : 輸入非數字資料含有全形數字資料"
                        EdtPRICE.Focus()
                    ElseIf EdtPRICE.Text.Equals("0") Then
                        RetError = "工程狀態為竣工時，請輸入工程完工總價。"
                        EdtPRICE.Focus()
                    End If
                Catch ex As Exception
                End Try
            End If
        End If

        If RetError.Equals("") Then
            ' Looks up the name for the registration number typed in EdtCLSUNI. An empty result
            ' only shows a message box: RetError stays empty, so this step alone doesn't stop the
            ' later checks or make the function fail.
            sCLISNAME = CStr(cWorkLib.getCLISNAME(EdtCLSUNI.Text))
            If sCLISNAME.Equals("") Then
                MessageBox.Show("營造業登記證號  : 找不到您所登打的登記證號, 請確認是否有登打錯誤!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                EdtPRICE.Focus()
            End If
        End If

        If RetError.Equals("") Then  '判斷工程性質是否已選取
            ' In insert mode only WorkCheckSeva must be non-empty. In other modes,
            ' WorkCheckSeva_Save must also be True, and either condition produces the same
            ' message.
            If DataStatus = DataType.Insert Then
                If WorkCheckSeva.Equals("") Then '判斷工程性質是否已選取
                    RetError = "工程性質 : 未選取!!"
                    EdtWORKNAME.Focus()
                End If
            Else
                If WorkCheckSeva.Equals("") Then
                    RetError = "工程性質 : 未選取!!"
                    EdtWORKNAME.Focus()
                End If
                If Not WorkCheckSeva_Save Then
                    RetError = "工程性質 : 未選取!!"
                    EdtWORKNAME.Focus()
                End If
            End If
        End If
        ' The required text fields follow, checked in this order: name, location, designer, owner,
        ' builder. Only the first empty one is reported.
        If RetError.Equals("") Then
            If EdtWORKNAME.Text.Equals("") Then
                RetError = "工程名稱 : 不可為空白!!"
                EdtWORKNAME.Focus()
            End If
        End If
        If RetError.Equals("") Then
            If EdtWORKAREA.Text.Equals("") Then
                RetError = "工程地點 : 不可為空白!!"
                EdtWORKAREA.Focus()
            End If
        End If
        If RetError.Equals("") Then
            If EdtDESIGN_NAME.Text.Equals("") Then
                RetError = "設計人 : 不可為空白!!"
                EdtDESIGN_NAME.Focus()
            End If
        End If
        If RetError.Equals("") Then
            If EdtP01_NAME.Text.Equals("") Then
                RetError = "定作人 : 不可為空白!!"
                EdtP01_NAME.Focus()
            End If
        End If
        If RetError.Equals("") Then
            If EdtP04_NAME.Text.Equals("") Then
                RetError = "承造人 : 不可為空白!!"
                EdtP04_NAME.Focus()
            End If
        End If
        If RetError.Equals("") Then
            ' The annex field is required and, when filled, must be numeric and pass
            ' CheckInputCharType. Exceptions are swallowed, as in the page-count check.
            If Not EdtWORKPAGE1.Text.Equals("") Then
                Try
                    If Not IsNumeric(EdtWORKPAGE1.Text) Then
                        RetError = "表之附冊別 : 輸入非數字資料"
                        EdtWORKPAGE1.Focus()
                    ElseIf Not cWorkLib.CheckInputCharType(EdtWORKPAGE1.Text) Then
                        RetError = "表之附冊別 : 輸入非數字資料含有全形數字資料"
                        EdtWORKPAGE1.Focus()
                    End If
                Catch ex As Exception
                End Try
            Else
                If EdtWORKPAGE1.Text.Equals("") Then
                    RetError = "表之附冊別 : 不可為空白!!"
                    EdtWORKPAGE1.Focus()
                End If
            End If
        End If
        If RetError.Equals("") Then
            ' The signing date is the one date that may not be empty. When filled, it goes through
            ' the same 7-digit date conversion as the other dates.
            If Not edtsign_date.Text.Equals("") Then
                Try
                    If Not IsNumeric(edtsign_date.Text) Then
                        RetError = "簽約日期 : 輸入非數字資料"
                        edtsign_date.Focus()
                    ElseIf Not cWorkLib.CheckInputCharType(edtsign_date.Text) Then
                        RetError = "簽約日期 : 輸入非數字資料含有全形數字資料"
                        edtsign_date.Focus()
                    Else
                        If edtsign_date.Text.Length = 7 Then
                            Dim s As String
                            s = Format(CInt((CInt(edtsign_date.Text.Substring(0, 3)) + 1911) & edtsign_date.Text.Substring(3, 4)), "0000/00/00")
                            If Not IsDate(s) Then
                                RetError = "簽約日期 : 輸入非日期資料"
                                edtsign_date.Focus()
                            End If
                        Else
                            RetError = "簽約日期 : 輸入日期碼數不足,日期須輸入7碼"
                            edtsign_date.Focus()
                        End If
                    End If

                Catch ex As Exception
                    RetError = "簽約日期 : 輸入非日期資料"
                    edtsign_date.Focus()
                End Try
            Else
                If edtsign_date.Text.Equals("") Then
                    RetError = "簽約日期 : 不可為空白!!"
                    edtsign_date.Focus()
                End If
            End If
        End If

        If RetError.Equals("") Then
            If Not edtmoney_a.Text.Equals("") Then
                Try
                    If Not IsNumeric(edtmoney_a.Text) Then
                        RetError = "契約金額（A） : 輸入非數字資料"
                        edtmoney_a.Focus()
                    ElseIf Not cWorkLib.CheckInputCharType(edtmoney_a.Text) Then
                        RetError = "契約金額（A） : 輸入非數字資料含有全形數字資料"
                        edtmoney_a.Focus()
                    End If
                    ' This runs even after a failed numeric check. For text that isn't a number,
                    ' CInt throws, and the Catch keeps the earlier message. A value of "0" or "-5"
                    ' gets the not-positive message.
                    If CInt(Trim(edtmoney_a.Text)) <= 0 Then
                        RetError = "契約金額（A） : 不可為0或小於0!!"
                        edtmoney_a.Focus()
                    End If
                Catch ex As Exception
                End Try
            Else
                ' Amount A is required, so a blank box fails here before any number check.
                RetError = "契約金額（A） : 不可為空白!!"
                edtmoney_a.Focus()
            End If

        End If

        CheckDate = RetError
    End Function
#End Region
#Region "Finished Index Changed"
    ''' <summary>
    ''' Only in update mode does choosing index 1 or 2 enable the price and use-license boxes, with
    ''' a white background. Other indexes disable and gray them. In other modes their state is left
    ''' as it was.
    ''' </summary>
    Private Sub CombFINISHED_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CombFINISHED.SelectedIndexChanged
        If DataStatus = DataType.Updata Then
            If CombFINISHED.SelectedIndex = 1 Or CombFINISHED.SelectedIndex = 2 Then
                EdtPRICE.Enabled = True
                EdtUSE_INDEX_KEY.Enabled = True
                EdtPRICE.BackColor = Color.White
                EdtUSE_INDEX_KEY.BackColor = Color.White
            Else
                EdtPRICE.Enabled = False
                EdtUSE_INDEX_KEY.Enabled = False
                EdtPRICE.BackColor = Color.Silver
                EdtUSE_INDEX_KEY.BackColor = Color.Silver
            End If
        End If
        ' Processes pending window messages so the enabled state and colors repaint before the
        ' handler returns.
        Application.DoEvents()
    End Sub
#End Region
#Region "Remove DataDinding 離開程式時移除連結"
    ''' <summary>
    ''' Removes the Text binding from each control that SetDataBindings bound, including the hidden
    ''' EdtSENDEDc, CombFINISHEDc and CombCLSNATUREc. Afterwards the controls no longer push edits
    ''' into MyDataView, and SetDataBindings can be run again.
    ''' </summary>
    Public Sub RemoveDataBindings()
        EdtWORKNAME.DataBindings.Remove(EdtWORKNAME.DataBindings("Text"))
        EdtWORKAREA.DataBindings.Remove(EdtWORKAREA.DataBindings("Text"))
        EdtP01_NAME.DataBindings.Remove(EdtP01_NAME.DataBindings("Text"))
        EdtP04_NAME.DataBindings.Remove(EdtP04_NAME.DataBindings("Text"))
        EdtLICENSE_DESC.DataBindings.Remove(EdtLICENSE_DESC.DataBindings("Text"))
        edtcommence_date.DataBindings.Remove(edtcommence_date.DataBindings("Text"))
        edtsign_date.DataBindings.Remove(edtsign_date.DataBindings("Text"))
        EdtSENDED.DataBindings.Remove(EdtSENDED.DataBindings("Text"))
        EdtSENDEDc.DataBindings.Remove(EdtSENDEDc.DataBindings("Text"))
        edtpre_complete_date.DataBindings.Remove(edtpre_complete_date.DataBindings("Text"))
        EdtVALID_MONTH.DataBindings.Remove(EdtVALID_MONTH.DataBindings("Text"))
        EdtCOMPLETE_DATE.DataBindings.Remove(EdtCOMPLETE_DATE.DataBindings("Text"))
        edtmoney_a.DataBindings.Remove(edtmoney_a.DataBindings("Text"))
        edtmoney_b.DataBindings.Remove(edtmoney_b.DataBindings("Text"))
        edtmoney_c.DataBindings.Remove(edtmoney_c.DataBindings("Text"))
        edtmoney_d.DataBindings.Remove(edtmoney_d.DataBindings("Text"))
        edtmoney_e.DataBindings.Remove(edtmoney_e.DataBindings("Text"))
        CombFINISHED.DataBindings.Remove(CombFINISHED.DataBindings("Text"))
        CombFINISHEDc.DataBindings.Remove(CombFINISHEDc.DataBindings("Text"))
        EdtPRICE.DataBindings.Remove(EdtPRICE.DataBindings("Text"))
        EdtUSE_INDEX_KEY.DataBindings.Remove(EdtUSE_INDEX_KEY.DataBindings("Text"))
        EdtCASENO.DataBindings.Remove(EdtCASENO.DataBindings("Text"))
        EdtSEQNO.DataBindings.Remove(EdtSEQNO.DataBindings("Text"))
        EdtWorkUSERID.DataBindings.Remove(EdtWorkUSERID.DataBindings("Text"))
        EdtCLSUNI.DataBindings.Remove(EdtCLSUNI.DataBindings("Text"))
        EdtCLSYY.DataBindings.Remove(EdtCLSYY.DataBindings("Text"))
        CombCLSNATURE.DataBindings.Remove(CombCLSNATURE.DataBindings("Text"))
        CombCLSNATUREc.DataBindings.Remove(CombCLSNATUREc.DataBindings("Text"))
        EdtDESIGN_NAME.DataBindings.Remove(EdtDESIGN_NAME.DataBindings("Text"))
        EdtWORKPAGE.DataBindings.Remove(EdtWORKPAGE.DataBindings("Text"))
        EdtWORKPAGE1.DataBindings.Remove(EdtWORKPAGE1.DataBindings("Text"))
    End Sub
#End Region

End Class
