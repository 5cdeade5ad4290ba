' Builds and previews printed reports for one construction case or one company, and uploads a
' settlement sheet chosen by the user. Each print button follows the same path: cWorkLib service
' calls write result files named from the case or company key and report success through the
' shared sstatus/smsg fields, and CallZipText processes each file. A GarbeVia print-query object
' then turns those files, the caller's data file and the grid's current row into DataTables. A
' FastReport template from the fsrp folder is bound to them and shown in a modal frmPreview. The
' owning form must set PrintDataGridView, sDataFileName, WorkCASENO, WorkCLSUNI and SENDED before
' the buttons are used, because the handlers read them directly.
Imports System.Math
Imports System.Data.Odbc
Imports GarbeVia
Imports PelraRa

Public Class frmPrint

    ''' <summary>
    ''' Report templates under fsrp and the FastReport locale file are looked up relative to this
    ''' folder.
    ''' </summary>
    Dim SystemPath As String = Application.StartupPath
    Dim APP_NAME As String = "營造業承攬工程申報系統"
    Dim cWorkLib As New PelraRa.publicLib
    ''' <summary>
    ''' Status and message written by each cWorkLib call, where "Y" in sstatus means success; every
    ''' call overwrites both, so handlers that chain calls copy a failure aside.
    ''' </summary>
    Dim sstatus, smsg As String

    '用 public 共享其它表單可讀變數 
    Public Property PrintDataGridView As DataGridView

    ''' <summary>
    ''' Each print-query object is paired with the DataTable it last produced; the table field is
    ''' replaced on every click of its button.
    ''' </summary>
    Dim cPrintQueryWork As New GarbeVia.PrintQueryWork
    Dim PrintTableWork As System.Data.DataTable

    Dim cPrintQueryWorkALL As New GarbeVia.PrintQueryWorkALL
    Dim PrintTableWorkALL As System.Data.DataTable

    Dim cPrintQueryWorkDetails As New GarbeVia.PrintQueryWorkDetails
    Dim PrintTableWorkDetails As System.Data.DataTable

    Dim cPrintQueryWorkDetailsO As New GarbeVia.PrintQueryWorkDetailsO
    Dim PrintTableWorkDetailsO As System.Data.DataTable

    Dim cPrintQueryCLSWORK_ANNEX As New GarbeVia.PrintQueryCLSWORK_ANNEX
    Dim PrintTableCLSWORK_ANNEX As System.Data.DataTable

    Public Property WorkSEQNO As String
    Public Property WorkUSERID As String
    Public Property WorkCLSUNI As String
    Public Property CLSUNI_NAME As String
    Public Property WorkCASENO As String
    ''' <summary>
    ''' sDataFileName is the caller's data file handed to every print-query class; sDataFileName1 is
    ''' overwritten by each handler with the result file of its own service call.
    ''' </summary>
    Public Property sDataFileName As String
    Public Property sDataFileName1 As String
    ''' <summary>
    ''' Must not be Nothing when Button3 is clicked, since its length and first character are read
    ''' there.
    ''' </summary>
    Public Property SENDED As String
    Public Property WorkOpenDate As String

    ''' <summary>
    ''' Returns an empty string when the year box is valid, otherwise the error text, and moves
    ''' focus to the box. The format checks run only on non-empty input and the blank check
    ''' afterwards, so "112" returns "", "abc" returns the non-numeric message and an empty box
    ''' returns the blank message.
    ''' </summary>
    Function CheckDate() As String
        '檢查輸入日期資料庫是否合法
        Dim s As String = ""

        '-------檢查申報年度是否有輸入 
        If s.Equals("") Then
            If Not Print_YYY.Text.Equals("") Then
                If Not IsNumeric(Print_YYY.Text) Then
                    s = "申報年度  : 輸入非數字資料"
                    Print_YYY.Focus()
                Else
                    ' Reached only after IsNumeric passes; a false result here is reported as text
                    ' containing full-width characters.
                    If Not cWorkLib.CheckInputCharType(Print_YYY.Text) Then
                        s = "申報年度 : 輸入非數字資料含有全形數字資料"
                        Print_YYY.Focus()
                    End If
                End If
            End If
        End If


        If s.Equals("") Then
            If Print_YYY.Text.Equals("") Then
                s = "申報年度  : 此欄位不可為空白"
                Print_YYY.Focus()
            End If
        End If
        Return s

    End Function

    ''' <summary>
    ''' Prints the case ledger (CLSWORK_T) for the grid's current row together with its index-key
    ''' table; an empty grid only shows a message.
    ''' </summary>
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        '工程暨變更追加減帳務明細表 
        If Not (PrintDataGridView.RowCount = 0) Then

            ' Stays 0 when reading CurrentRow.Index throws, so the first row is printed.
            Dim curRowIndex As Integer = 0

            Try
                '計算目前所在記錄列 
                curRowIndex = PrintDataGridView.CurrentRow.Index

            Catch ex As Exception
                '計算目前所在記錄列發生錯誤不處理 
            End Try

            Dim CLSNAME As String = ""
            Dim CLSCASENO As String = ""
            Dim bFailed As Boolean = False, sFailMsg As String = ""

            ' Two single-value lookups, the case nature by case number and the company name by
            ' company key, whose results are passed to PrintWork.
            CLSCASENO = cWorkLib.SetJsonDataParam1Result("getCLSWORKCLSNATURE", WorkCASENO, sstatus, smsg)
            If sstatus <> "Y" Then bFailed = True : sFailMsg = smsg

            CLSNAME = cWorkLib.SetJsonDataParam1Result("getCLIS_word", WorkCLSUNI, sstatus, smsg)
            If sstatus <> "Y" Then bFailed = True : sFailMsg = smsg
            ' The ledger table is built before any status is tested, so it is built even when the
            ' dialog later reports an error.
            PrintTableWork = cPrintQueryWork.PrintWork(PrintDataGridView, sDataFileName, curRowIndex, CLSNAME, CLSCASENO)

            ' The same file name is unzipped and then read by PrintWorkDetailsCLSWORKINDEXKEY, so
            ' all three uses must agree on it.
            sDataFileName1 = cWorkLib.GetDataFileName(WorkCASENO) + "getCLSWORKINDEXKEY_Q"
            cWorkLib.SetJsonDataParam2("getCLSWORKINDEXKEY_Q", sDataFileName1, WorkCASENO, sstatus, smsg)

            ' sstatus and smsg are overwritten by every service call, so a failure of an earlier
            ' call is kept aside and stands for the whole sequence here.
            If bFailed Then sstatus = "N" : smsg = sFailMsg
            If sstatus.Equals("Y") Then

                cWorkLib.CallZipText(sDataFileName1)

                Dim PrintTableCLSWORKINDEXKEY As System.Data.DataTable = cPrintQueryWork.PrintWorkDetailsCLSWORKINDEXKEY(sDataFileName1)

                ' Each table goes into its own DataSet and is registered separately; the names
                ' enabled below must match data sources defined in CLSWORK_T.frx.
                Dim ds1 As New DataSet
                ds1.Tables.Add(PrintTableCLSWORKINDEXKEY)

                Dim ds As New DataSet
                ds.Tables.Add(PrintTableWork)

                Dim report As New FastReport.Report
                report.Load(SystemPath + "\fsrp\CLSWORK_T.frx")
                report.RegisterData(ds)
                report.GetDataSource("CLSWORK_T").Enabled = True

                report.RegisterData(ds1)
                report.GetDataSource("CLSWORK_T_CLSWORKINDEXKEY").Enabled = True

                ' The preview is modal; Finally closes and disposes it and re-shows this form
                ' whether or not showing it threw, and only after that is the report disposed.
                Dim frmpre As New frmPreview
                Try
                    frmpre.sreport = report
                    frmpre.Owner = Me
                    frmpre.ShowDialog()

                Catch ex As Exception
                    MessageBox.Show(ex.Message)

                Finally
                    frmpre.Close()
                    frmpre.Dispose()
                    frmpre = Nothing
                    Me.Show()
                End Try

                report.Dispose()
                ds = Nothing
                ds1 = Nothing
            Else
                MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

        Else

            MessageBox.Show("無工程案件可列印!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)


        End If


    End Sub

    ''' <summary>
    ''' Drops this form's reference to the caller's grid when the form closes.
    ''' </summary>
    Private Sub frmPrint_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        PrintDataGridView = Nothing

    End Sub

    ''' <summary>
    ''' Prints the company-wide settlement for the year typed in Print_YYY, so no grid row is
    ''' involved; invalid year input stops before any service call.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        '工程及工程變更追加減帳務總額結算表 
        Button2.Cursor = Cursors.WaitCursor

        Dim CheckData As String = CheckDate()

        If CheckData.Equals("") Then

            ' Keyed by the company number rather than the case number, and the year is passed as
            ' the last service argument.
            sDataFileName1 = cWorkLib.GetDataFileName(WorkCLSUNI) + "getCLSVALUE_T_Q"
            '--getCLSVALUE_T_Q 工程及工程變更追加減帳務總額結算表 -----
            cWorkLib.SetJsonDataParam("getCLSVALUE_T_Q", sDataFileName1, sstatus, smsg, WorkCLSUNI, Print_YYY.Text)

            If sstatus = "Y" Then

                cWorkLib.CallZipText(sDataFileName1)

                ' PrintWorkALL receives both the caller's data file and the unzipped service
                ' result.
                PrintTableWorkALL = cPrintQueryWorkALL.PrintWorkALL(sDataFileName, sDataFileName1)

                Dim ds As New DataSet
                ds.Tables.Add(PrintTableWorkALL)

                Dim report As New FastReport.Report
                report.Load(SystemPath + "\fsrp\CLSWORK_T_ALL.frx")
                report.RegisterData(ds)
                report.GetDataSource("CLSWORK_T_ALL").Enabled = True

                ' Reset before the modal preview so the button is not busy while the user reads
                ' the report; the reset after the If covers the error paths.
                Button2.Cursor = Cursors.Default

                Dim frmpre As New frmPreview
                Try
                    frmpre.sreport = report
                    frmpre.Owner = Me
                    frmpre.ShowDialog()

                Catch ex As Exception
                    MessageBox.Show(ex.Message)

                Finally
                    frmpre.Close()
                    frmpre.Dispose()
                    frmpre = Nothing
                    Me.Show()

                End Try

                report.Dispose()
            Else
                MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            '-----Setting 報表列印(結束) ----
        Else   '--取出列印資料的標示 
            MessageBox.Show("產生報表時發生問題: " & CheckData, APP_NAME, _
                MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
        Button2.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Prints the case details report. SENDED starting with "0" or "1" is allowed; any other first
    ''' character, e.g. "2", only shows the case status, and an empty SENDED shows the no-case
    ''' message.
    ''' </summary>
    Private Sub Button3_Click(sender As Object, e As EventArgs) Handles Button3.Click
        '營造承攬工程帳務明細表 ( 03 之本 )

        If Not (SENDED.Length = 0) Then
            If SENDED.Substring(0, 1).Equals("0") Or SENDED.Substring(0, 1).Equals("1") Then
                '工程案件未申報 變更工程追加減帳務明細表 

                Button3.Cursor = Cursors.WaitCursor

                Dim curRowIndex As Integer = 0
                Try
                    '計算目前所在記錄列 
                    curRowIndex = PrintDataGridView.CurrentRow.Index
                Catch ex As Exception
                    '計算目前所在記錄列發生錯誤不處理 
                End Try


                ' Cls_Hist_NO and CLSWORK_T_SENDED2 are overwritten by the lookups below
                ' regardless of status; PrintWorkDetailsNO starts at "0" and the same variable is
                ' handed to PrintWorkDetails and then to PrintWorkDetailsClsmon_Hist_Q.
                Dim Cls_Hist_NO As String = "0"
                Dim CLSWORK_T_SENDED2 As String = "0"
                Dim PrintWorkDetailsNO As String = "0"

                Dim bFailed As Boolean = False, sFailMsg As String = ""

                ' Three result files are fetched (work list, index keys, money history); none is
                ' unzipped until the combined status check passes.
                sDataFileName1 = cWorkLib.GetDataFileName(WorkCASENO) + "getClsWorkList_T_Print"
                cWorkLib.SetJsonDataParam2("getClsWorkList_T_Print", sDataFileName1, WorkCASENO, sstatus, smsg)
                If sstatus <> "Y" Then bFailed = True : sFailMsg = smsg

                Dim sDataFileName2 As String = cWorkLib.GetDataFileName(WorkCASENO) + "getCLSWORKINDEXKEY_Q"
                cWorkLib.SetJsonDataParam2("getCLSWORKINDEXKEY_Q", sDataFileName2, WorkCASENO, sstatus, smsg)
                If sstatus <> "Y" Then bFailed = True : sFailMsg = smsg

                Cls_Hist_NO = cWorkLib.SetJsonDataParam1Result("getClsmon_Hist_Count", WorkCASENO, sstatus, smsg)
                If sstatus <> "Y" Then bFailed = True : sFailMsg = smsg

                CLSWORK_T_SENDED2 = cWorkLib.SetJsonDataParam1Result("getClsWorkList_T_SENDED2", WorkCASENO, sstatus, smsg)
                If sstatus <> "Y" Then bFailed = True : sFailMsg = smsg

                Dim sDataFileName3 As String = cWorkLib.GetDataFileName(WorkCASENO) + "getClsmon_Hist_Q"
                cWorkLib.SetJsonDataParam2("getClsmon_Hist_Q", sDataFileName3, WorkCASENO, sstatus, smsg)

                ' The status of the last call, getClsmon_Hist_Q, is tested together with a failure
                ' kept aside from the four earlier calls.
                If bFailed Then sstatus = "N" : smsg = sFailMsg
                If sstatus = "Y" Then
                    cWorkLib.CallZipText(sDataFileName1)
                    cWorkLib.CallZipText(sDataFileName3)
                    cWorkLib.CallZipText(sDataFileName2)
                    PrintTableWorkDetails = cPrintQueryWorkDetails.PrintWorkDetails(PrintDataGridView, sDataFileName, curRowIndex, sDataFileName1, Cls_Hist_NO, CLSWORK_T_SENDED2, SENDED, PrintWorkDetailsNO)

                    Dim PrintTableWorkDetailsMONEY As System.Data.DataTable
                    Dim PrintTableCLSWORKINDEXKEY As System.Data.DataTable
                    PrintTableWorkDetailsMONEY = cPrintQueryWorkDetails.PrintWorkDetailsClsmon_Hist_Q(sDataFileName3, PrintWorkDetailsNO)
                    PrintTableCLSWORKINDEXKEY = cPrintQueryWorkDetails.PrintWorkDetailsgetCLSWORKINDEXKEY_Q(sDataFileName2)


                    Dim ds As New DataSet

                    ds.Tables.Add(PrintTableWorkDetails)

                    Dim dsMONEY As New DataSet

                    dsMONEY.Tables.Add(PrintTableWorkDetailsMONEY)

                    Dim ds1 As New DataSet

                    ds1.Tables.Add(PrintTableCLSWORKINDEXKEY)

                    '--getCLSWORKINDEXKEY_Q 工程及變更追加減帳務分項明細表 -----
                    Dim report As New FastReport.Report

                    ' Picks the template by whether any money-history rows exist: with rows
                    ' CLSWORK_T_Details.frx, with none CLSWORK_T_DetailsNO.frx. Both receive the
                    ' same three DataSets, so both must define CLSWORK_T_Details,
                    ' CLSWORK_T_DetailsMONEY and CLSWORKINDEXKEY_Q.
                    If PrintTableWorkDetailsMONEY.Rows.Count() > 0 Then
                        report.Load(SystemPath + "\fsrp\CLSWORK_T_Details.frx")
                    Else
                        report.Load(SystemPath + "\fsrp\CLSWORK_T_DetailsNO.frx")
                    End If

                    report.RegisterData(ds)

                    report.GetDataSource("CLSWORK_T_Details").Enabled = True

                    report.RegisterData(dsMONEY)
                    report.GetDataSource("CLSWORK_T_DetailsMONEY").Enabled = True

                    report.RegisterData(ds1)
                    report.GetDataSource("CLSWORKINDEXKEY_Q").Enabled = True

                    Button3.Cursor = Cursors.Default

                    Dim frmpre As New frmPreview
                    Try
                        frmpre.sreport = report
                        frmpre.Owner = Me
                        frmpre.ShowDialog()

                    Catch ex As Exception
                        MessageBox.Show(ex.Message)

                    Finally
                        frmpre.Close()
                        frmpre.Dispose()
                        frmpre = Nothing
                        Me.Show()
                    End Try


                    '-----Setting 報表列印(結束) ----

                    report.Dispose()
                    ds.Dispose()
                    dsMONEY.Dispose()
                Else
                    MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                Button3.Cursor = Cursors.Default

            Else
                MessageBox.Show("此案件狀態為:" & SENDED & ",無法查看報表!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show("無工程案件可列印!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If


    End Sub

    ''' <summary>
    ''' Prints the annex list for the grid's current row. It makes no service call and does not test
    ''' for an empty grid, reading only the caller's grid and data file.
    ''' </summary>
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        '工程管理系統暨展期一覽及記錄表 

        Button4.Cursor = Cursors.WaitCursor

        Dim curRowIndex As Integer = 0
        Try
            '計算目前所在記錄列 
            curRowIndex = PrintDataGridView.CurrentRow.Index

        Catch ex As Exception
            '計算目前所在記錄列發生錯誤不處理 
        End Try

        PrintTableCLSWORK_ANNEX = cPrintQueryCLSWORK_ANNEX.PrintCLSWORK_ANNEX(PrintDataGridView, sDataFileName, curRowIndex)


        Dim ds As New DataSet

        ds.Tables.Add(PrintTableCLSWORK_ANNEX)

        Dim report As New FastReport.Report
        report.Load(SystemPath + "\fsrp\CLSWORK_ANNEX.frx")
        report.RegisterData(ds)
        report.GetDataSource("CLSWORK_ANNEX").Enabled = True


        Button4.Cursor = Cursors.Default

        Dim frmpre As New frmPreview
        Try
            frmpre.sreport = report
            frmpre.Owner = Me
            frmpre.ShowDialog()

        Catch ex As Exception
            MessageBox.Show(ex.Message)

        Finally
            frmpre.Close()
            frmpre.Dispose()
            frmpre = Nothing
            Me.Show()
        End Try

        report.Dispose()
        ds.Dispose()

    End Sub

    ''' <summary>
    ''' Loads the Traditional Chinese FastReport locale on each form load so the preview window's
    ''' own texts are localised; the .frl file must sit in the startup folder.
    ''' </summary>
    Private Sub frmPrint_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        FastReport.Utils.Res.LoadLocale(SystemPath + "\" + "Chinese (Traditional).frl")


    End Sub

    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click

    End Sub


    ''' <summary>
    ''' Uploads a file chosen by the user as the company's settlement sheet; an empty return string
    ''' from setUploadFile_nodejs means success and any other text is shown as the error. Cancelling
    ''' the dialog does nothing.
    ''' </summary>
    Private Sub Button6_Click(sender As Object, e As EventArgs) Handles Button6.Click
        '工程及工程變更追加減帳務總額結算表-由書審人員列印後,再依使用者蓋印 按下後會報表會自動回到 承攬總額結算表 
        '讀取檔案 
        Try
            '上傳檔案
            If OpenFileDialog1.ShowDialog() = Windows.Forms.DialogResult.OK Then

                ' Only WorkCLSUNI identifies the owner here, together with two fixed label
                ' strings; no case number is sent.
                Dim rtnmsg As String = cWorkLib.setUploadFile_nodejs(OpenFileDialog1.FileName, WorkCLSUNI, "前總額結算", "PRINT")
                If rtnmsg.Equals("") Then
                    MessageBox.Show("承攬總額結算表檔案上傳成功!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("承攬總額結算表檔案上傳時發生 : " & rtnmsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

                End If

            End If

        Catch ex As Exception
            ' Exceptions from the dialog or the upload end here instead of leaving the click
            ' handler.
            MessageBox.Show("檔案上傳發生錯誤 : " & ex.Message, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)

        End Try

    End Sub
End Class
