Imports PelraRa.publicLib
Imports CALSATIX
Imports System.Web

Partial Public Class frmnvociWork
    Inherits System.Windows.Forms.Form

    '有關清單的資料 參數

    Public Sub Call_ClearInsToDataView()
        drv = MyDataView.AddNew()
        drv("工程名稱") = ""
        drv("工程地點") = ""
        drv("定作人") = ""
        drv("承造人") = CLSUNI_NAME
        drv("建造執照中文") = ""
        drv("開工日期") = ""
        drv("簽約日期") = ""
        drv("送件狀態") = "0-未送件"
        drv("預定竣工日期") = ""
        drv("實際竣工日期") = ""
        drv("規定竣工期限") = ""
        drv("契約金額") = "0"
        drv("非屬營造業營業範圍之承攬金額") = "0"
        drv("轉交金額") = "0"
        drv("已估驗金額") = "0"
        drv("結餘金額") = "0"
        drv("完工狀態") = "0-施工中"
        drv("工程完工總價") = "0"
        drv("使用執照中文") = ""
        drv("案件編號") = "99999999999"
        drv("異動次數") = "0"
        drv("使用者帳號") = WorkUSERID
        drv("營造業登記證號") = WorkCLSUNI
        drv("設計人") = ""
        drv("工程性質") = "0-建築工程"
        drv.EndEdit()
        MyDataView.Table.AcceptChanges()
    End Sub
    Public Function CheckWork_SENDED() As String
        Dim RETURNSTR As String
        RETURNSTR = ""
        RETURNSTR = cWorkLib.SetJsonDataParam3Result("getCheckWork_SENDED", EdtCASENO.Text, EdtSEQNO.Text, EdtCLSUNI.Text, sstatus, smsg)
        If RETURNSTR.Equals("") Then
            RETURNSTR = "0"
        End If
        If DataStatus = DataType.Insert Then
            RETURNSTR = "0"
        End If
        Return RETURNSTR
    End Function
    Public Function Checkclsworklist_t_YY() As String
        Dim RETURNSTR As String
        RETURNSTR = ""
        RETURNSTR = cWorkLib.SetJsonDataParam1Result("getCheckclsworklist_t_YY", EdtCASENO.Text, sstatus, smsg)
        If RETURNSTR.Equals("0") Then
            RETURNSTR = "Y"
        End If
        Return RETURNSTR
    End Function
    Public Sub getCLSDAT(ByRef S_DATE As String, ByRef D_DATE As String)
        Try
            Dim returnCDDate As String = ""
            returnCDDate = cWorkLib.SetJsonDataParam1Result("getCLSDAT", sPAS, sstatus, smsg)
            Dim sArray As String() = returnCDDate.Split(",")
            If sArray.Count > 1 Then
                S_DATE = sArray(0)
                D_DATE = sArray(1)
            End If
        Catch ex As Exception
            MessageBox.Show("營造業淨值取得申報期間錯誤: " & smsg)
        End Try
    End Sub
    Private Sub Button5_Click(sender As Object, e As EventArgs) Handles Button5.Click
        Dim S_DATE As String = ""
        Dim D_DATE As String = ""
        getCLSDAT(S_DATE, D_DATE)
        Dim Current_DateTime As DateTime = System.DateTime.Now '目前時間
        Dim THS_DATE As String
        Dim TTO_DATE As String
        THS_DATE = CInt(Current_DateTime.Year.ToString) - 1911 & S_DATE
        TTO_DATE = CInt(Current_DateTime.Year.ToString) - 1911 & D_DATE
        MessageBox.Show("申報期間為當年度" & S_DATE & "至" & D_DATE & "止可申報!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        If cWorkLib.Check_BLDCODE_UNLOCK(EdtCLSUNI.Text).Equals("Y") Then
            Dim frm As frmDECLARE = New frmDECLARE()
            Try
                frm.CLSUNI_NAME = CLSUNI_NAME
                frm.WorkCLSUNI = EdtCLSUNI.Text
                frm.WorkSEQNO = EdtSEQNO.Text
                frm.WorkUSERID = EdtWorkUSERID.Text
                frm.WorkUSERID_Name = WorkUSERID_Name
                frm.Owner = Me
                frm.ShowDialog()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                frm.Close()
                frm.Dispose()
                frm = Nothing
                Me.Show()
            End Try
            DataStatus = DataType.othen
            cQueryWork.ClearDataGrid(DataGridView1)
            GetQueryDataToDataGridView()
        Else
            If cWorkLib.GetToDate >= THS_DATE And cWorkLib.GetToDate <= TTO_DATE Then
                Dim frm As frmDECLARE = New frmDECLARE()
                Try
                    frm.CLSUNI_NAME = CLSUNI_NAME

                    frm.WorkCLSUNI = EdtCLSUNI.Text
                    frm.WorkSEQNO = EdtSEQNO.Text
                    frm.WorkUSERID = EdtWorkUSERID.Text
                    frm.WorkUSERID_Name = WorkUSERID_Name
                    frm.Owner = Me
                    frm.ShowDialog()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    frm.Close()
                    frm.Dispose()
                    frm = Nothing
                    Me.Show()
                End Try
                DataStatus = DataType.othen
                cQueryWork.ClearDataGrid(DataGridView1)
                GetQueryDataToDataGridView()
            Else
                MessageBox.Show("非申報期間無法申報案件!!申報前間為每年6月到7月底可申報!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        End If
    End Sub
    Private Sub BtnExit_Click(sender As Object, e As EventArgs) Handles BtnExit.Click
        Me.Close()
    End Sub


    Private Sub frmnvociWork_FormClosed(sender As Object, e As FormClosedEventArgs) Handles Me.FormClosed

        Try
            cWorkLib.SetJsonDataParam2("SetCLSCHECK_LOCKING_D", WorkUSERID, WorkCLSUNI, sstatus, smsg)
            If sstatus.Equals("N") Then
                MessageBox.Show("離開系統時發生錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Call cWorkLib.DelTempTxt(SystemPath & "\TempQueryDownload\")
            CheckEXE()
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " & smsg & "  " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Public Sub CloseWorkCLSUNI_loginData()
        Try
            cWorkLib.SetJsonDataParam2("SetCLSCHECK_LOCKING_D", WorkUSERID, WorkCLSUNI, sstatus, smsg)
            If sstatus.Equals("N") Then
                MessageBox.Show("解除鎖定資料時發生錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " & smsg & "  " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Public Sub WorkCLSUNI_loginData()
        Try
            '檢查帳號是否已登錄
            cWorkLib.SetJsonDataParam2("getCLSCHECK_LOCKING_S", WorkUSERID, WorkCLSUNI, sstatus, smsg)
            If sstatus.Equals("Y") Then
                cWorkLib.SetJsonDataParam2("SetCLSCHECK_LOCKING_I", WorkUSERID, WorkCLSUNI, sstatus, smsg)
                If sstatus.Equals("Y") Then
                Else
                    MessageBox.Show("寫入登錄檔錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                MessageBox.Show("此帳號目前已登錄!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " & smsg & "  " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Public Sub CheckEXE()
        Dim Count As Integer
        Dim myProcess() As Process
        If Process.GetProcessesByName("NVOCI_Main").Length > 0 Then
            myProcess = Process.GetProcessesByName("NVOCI_Main")
            For Count = 0 To myProcess.Length - 1
                myProcess(Count).Kill()
            Next
        End If
        myProcess = Nothing
    End Sub

    Public Sub Call_uploadFormUrl(ByVal sTYPE As String, ByVal sindex_key As String, ByVal sbmpas As String, ByVal sop_user As String)
        Try
            Dim sPath As String = ""
            sPath = cWorkLib.GetuploadFormUrl & sTYPE & "/" & sindex_key & "?bmpas=" & sbmpas & "&op_user=" & sop_user & "&token=" & cWorkLib.GetToken
            cWorkLib.CallBrowser(sPath)
        Catch ex As Exception
            MessageBox.Show("呼叫附件上傳及瀏覽錯誤訊息 : " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Dim scaseno As String
        Dim bdataname As String
        Dim bytes1 As Byte() = System.Text.Encoding.UTF8.GetBytes(EdtCASENO.Text)
        Dim bytes2 As Byte() = System.Text.Encoding.UTF8.GetBytes("前工程資料")
        scaseno = System.Convert.ToBase64String(bytes1)
        bdataname = System.Convert.ToBase64String(bytes2)
        Call_uploadFormUrl("1", HttpUtility.UrlEncode(scaseno), sPAS, HttpUtility.UrlEncode(bdataname))
    End Sub

    Private Sub EdtCLSUNI_LostFocus(sender As Object, e As EventArgs) Handles EdtCLSUNI.LostFocus

    End Sub

    Private Sub EdtCLSUNI_TextChanged(sender As Object, e As EventArgs) Handles EdtCLSUNI.TextChanged

    End Sub

    '清單
    Private Sub Button4_Click(sender As Object, e As EventArgs) Handles Button4.Click
        Dim frm As New frmQuery
        Try
            '關閉使用者登錄資料
            CloseWorkCLSUNI_loginData()
            frm.cd_CLS_CLIS = cd_CLS_CLIS
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                qCASENO = frm.CASENO
                qCLSUNI = frm.CLSUNI
                qCLSUNI_NAME = frm.CLSUNI_NAME
                qWORKNAME = frm.WORKNAME
                qP01_NAME = frm.P01_NAME
                qFINISHED = frm.FINISHED
                qSENDED = frm.SENDED
                qOP_USER = frm.OP_USER
                DataStatus = DataType.Query
                SetButton()
                cQueryWork.ClearDataGrid(DataGridView1)
                Dim sCLSUNI As String
                sCLSUNI = ""
                If qCLSUNI.Equals("") Then
                    For i As Integer = 0 To cd_CLS_CLIS.Count - 1
                        If sCLSUNI.Equals("") Then
                            sCLSUNI = "'" & cd_CLS_CLIS(i).CLSUNI & "'"
                        Else
                            sCLSUNI = sCLSUNI & ",'" & cd_CLS_CLIS(i).CLSUNI & "'"
                        End If
                    Next
                Else
                    sCLSUNI = "'" & qCLSUNI & "'"
                End If

                WorkCLSUNI = qCLSUNI
                CLSUNI_NAME = qCLSUNI_NAME
                EdtCLSUNI.Text = qCLSUNI
                EdtCLSUNI_NAME.Text = qCLSUNI_NAME
                GetQueryDataToDataGridView2(qCASENO, sCLSUNI, qWORKNAME, qP01_NAME, qFINISHED, qSENDED, qOP_USER)
                '再查詢帳號是否已登入
                WorkCLSUNI_loginData()
                Me.Text = "營造業承攬工程系統主畫面  版本號 :" & sVer & "   營造廠名稱: " & CLSUNI_NAME
            Else
                '取消查詢: 再鎖定目前的營造業
                WorkCLSUNI_loginData()
            End If
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            frm.Dispose()
            frm = Nothing
        End Try
    End Sub
    Sub GetQueryDataToDataGridView2(ByVal qCASENO As String, ByVal qCLSUNI As String, ByVal qWORKNAME As String, ByVal qP01_NAME As String, ByVal qFINISHED As String, ByVal qSENDED As String, ByVal qOP_USER As String)
        Try
            '首先取得設定檔的工作方式
            sDataFileName = cWorkLib.GetDataFileName(WorkCLSUNI)
            cWorkLib.SetJsonDataParam7("getClsWork_T_Query", sDataFileName, sstatus, smsg, qCASENO, qCLSUNI.Trim, qWORKNAME.Trim, qP01_NAME.Trim, qFINISHED, qSENDED, qOP_USER.Trim)
            If sstatus = "Y" Then
                cWorkLib.CallZipText(sDataFileName)
                MyDataView = cQueryWork.CallWebServices_CLSWork_T(DataGridView1, sDataFileName)
                oldDataCount = MyDataView.Count
                If MyDataView.Count <> 0 Then
                    If FirstSetDataBindings Then
                        RemoveDataBindings()
                    End If
                    SetDataBindings()
                    DataStatus = DataType.Query
                    SetInsEnabled(False, Color.Silver)
                    SetButton()
                    DataGridView1.Enabled = True
                    DataGridView1.Refresh()
                Else
                    MessageBox.Show("您查詢的條件中無資料!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SetInsclear()
                    DataStatus = DataType.Clear
                    SetInsEnabled(False, Color.Silver)
                    SetButton()
                    DataGridView1.Enabled = True
                    DataGridView1.Refresh()
                End If
            Else
                MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " & smsg & "  " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub Button8_Click(sender As Object, e As EventArgs) Handles Button8.Click
        Dim frm As New frmCLSNATURE
        Try
            Dim carry As String = ""

            If WorkCheckSeva_Save Then
                old_WorkCheckSeva = WorkCheckSeva
                carry = old_WorkCheckSeva
            Else
                carry = cWorkLib.SetJsonDataParam1Result("getCLSWORKCLSNATURE", EdtCASENO.Text, sstatus, smsg)
            End If
            Dim sArray As String() = carry.Split(",")
            If Not carry.Equals("") Then
                If sArray.Count > 0 Then
                    If sArray(0).Equals("0") Then
                        frm.Check1 = "0"
                    Else
                        frm.Check1 = "1"
                    End If
                    If sArray(1).Equals("0") Then
                        frm.Check2 = "0"
                    Else
                        frm.Check2 = "1"
                    End If
                    If sArray(2).Equals("0") Then
                        frm.Check3 = "0"
                    Else
                        frm.Check3 = "1"
                    End If

                    If sArray(3).Equals("0") Then
                        frm.Check4 = "0"
                    Else
                        frm.Check4 = "1"
                    End If

                    If sArray(4).Equals("0") Then
                        frm.Check5 = "0"
                    Else
                        frm.Check5 = "1"
                    End If

                    If sArray(5).Equals("0") Then
                        frm.Check6 = "0"
                    Else
                        frm.Check6 = "1"
                    End If

                    If sArray(6).Equals("0") Then
                        frm.Check7 = "0"
                    Else
                        frm.Check7 = "1"
                    End If

                    If sArray(7).Equals("0") Then
                        frm.Check8 = "0"
                    Else
                        frm.Check8 = "1"
                    End If

                    If sArray(8).Equals("0") Then
                        frm.Check9 = "0"
                    Else
                        frm.Check9 = "1"
                    End If

                    If sArray(9).Equals("0") Then
                        frm.Check10 = "0"
                    Else
                        frm.Check10 = "1"
                    End If

                    If sArray(10).Equals("0") Then
                        frm.Check11 = "0"
                    Else
                        frm.Check11 = "1"
                    End If

                    If sArray(11).Equals("0") Then
                        frm.Check12 = "0"
                    Else
                        frm.Check12 = "1"
                    End If

                    If sArray(12).Equals("0") Then
                        frm.Check13 = "0"
                    Else
                        frm.Check13 = "1"
                    End If

                    If sArray(13).Equals("0") Then
                        frm.Check14 = "0"
                    Else
                        frm.Check14 = "1"
                    End If
                End If
            Else
                frm.Check1 = "0"
                frm.Check2 = "0"
                frm.Check3 = "0"
                frm.Check4 = "0"
                frm.Check5 = "0"
                frm.Check6 = "0"
                frm.Check7 = "0"
                frm.Check8 = "0"
                frm.Check9 = "0"
                frm.Check10 = "0"
                frm.Check11 = "0"
                frm.Check12 = "0"
                frm.Check13 = "0"
                frm.Check14 = "0"
            End If
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                If frm.Check1.Equals("0") And frm.Check2.Equals("0") And frm.Check3.Equals("0") And frm.Check4.Equals("0") And frm.Check5.Equals("0") And frm.Check6.Equals("0") And frm.Check7.Equals("0") And frm.Check8.Equals("0") And
                    frm.Check9.Equals("0") And frm.Check10.Equals("0") And frm.Check11.Equals("0") And frm.Check12.Equals("0") And frm.Check13.Equals("0") And frm.Check14.Equals("0") Then
                    WorkCheckSeva_Save = False
                Else
                    WorkCheckSeva = frm.Check1 & "," & frm.Check2 & "," & frm.Check3 & "," & frm.Check4 & "," & frm.Check5 & "," & frm.Check6 & "," & frm.Check7 & "," & frm.Check8 & "," & frm.Check9 & "," & frm.Check10 & "," & frm.Check11 & "," & frm.Check12 & "," & frm.Check13 & "," & frm.Check14
                    old_WorkCheckSeva = WorkCheckSeva
                    WorkCheckSeva_Save = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " & ex.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            frm.Dispose()
            frm = Nothing
        End Try
    End Sub

    Sub GetQueryCombox(ByVal CASENO As String)
        Try
            Dim sCLSUNI As String
            sCLSUNI = ""

            For i As Integer = 0 To cd_CLS_CLIS.Count - 1
                If sCLSUNI.Equals("") Then
                    sCLSUNI = "'" & cd_CLS_CLIS(i).CLSUNI & "'"
                Else
                    sCLSUNI = sCLSUNI & ",'" & cd_CLS_CLIS(i).CLSUNI & "'"
                End If

            Next

            '首先取得設定檔的工作方式
            sDataFileName = cWorkLib.GetDataFileName(CASENO)
            cWorkLib.SetJsonDataParam3Result123("getCLSWORK_T_CLSUNI_Q", sDataFileName, sCLSUNI, sstatus, smsg)
            If sstatus = "Y" Then
                cWorkLib.CallZipText(sDataFileName)
                cQueryWork.CallWebServices_getCLSWORK_T_CLSUNI_Q(ComboBox1, sDataFileName)
            Else
                MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    Private Sub Button10_Click(sender As Object, e As EventArgs) Handles Button10.Click
        If DataGridView1.RowCount <> 0 Then
            Dim frm As New frmIndexkey
            Try
                Try
                    NowRowC = DataGridView1.CurrentRow.Index
                Catch ex As Exception

                End Try
                frm.WorkCASENO = EdtCASENO.Text
                frm.CLSUNI_NAME = CLSUNI_NAME
                frm.WorkUSERID = EdtWorkUSERID.Text
                frm.WorkUSERID_Name = WorkUSERID_Name
                frm.WorkSENDED = EdtSENDEDc.Text
                frm.AUTHORITY = AUTHORITY
                frm.Owner = Me
                frm.ShowDialog()
            Catch ex As Exception
                MessageBox.Show(ex.Message)
            Finally
                frm.Close()
                frm.Dispose()
                frm = Nothing
                Me.Show()
            End Try
            DataStatus = DataType.othen
            cQueryWork.ClearDataGrid(DataGridView1)
            GetQueryDataToDataGridView()
            Try
                DataGridView1.Rows(NowRowC).Selected = True
                DataGridView1.CurrentCell = DataGridView1.Rows(NowRowC).Cells(6)
            Catch ex As Exception

            End Try
        Else
            MessageBox.Show("請先建立營造業承攬工程案件!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    Private Sub ComboBox1_LostFocus(sender As Object, e As EventArgs) Handles ComboBox1.LostFocus
    End Sub
End Class
