Imports PelraRa.publicLib
Imports System.Array
Imports System.Text

Imports System.IO
Imports System.Security.Cryptography
Partial Public Class frmnvociWork
    Inherits System.Windows.Forms.Form

    'Form 覆寫 Dispose 以清除元件清單。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        Dim frmCLSNATURE As New frmCLSNATURE

        Dim sCLS As String

        Try
            sCLS = ""
            If WorkCheckSeva_Save Then
                old_WorkCheckSeva = WorkCheckSeva
                sCLS = old_WorkCheckSeva
            Else
                sCLS = cWorkLib.SetJsonDataParam1Result("getCLSWORKCLSNATURE", EdtCASENO.Text, sstatus, smsg)
            End If
            Dim awork As String() = sCLS.Split(",")
            If Not sCLS.Equals("") Then
                If awork.Count() > 0 Then
                    If awork(0).Equals("0") Then
                        frmCLSNATURE.Check1 = "0"
                    Else
                        frmCLSNATURE.Check1 = "1"
                    End If
                    If awork(1).Equals("0") Then
                        frmCLSNATURE.Check2 = "0"
                    Else
                        frmCLSNATURE.Check2 = "1"
                    End If
                    If awork(2).Equals("0") Then
                        frmCLSNATURE.Check3 = "0"
                    Else
                        frmCLSNATURE.Check3 = "1"
                    End If
                    If awork(3).Equals("0") Then
                        frmCLSNATURE.Check4 = "0"
                    Else
                        frmCLSNATURE.Check4 = "1"
                    End If
                    If awork(4).Equals("0") Then
                        frmCLSNATURE.Check5 = "0"
                    Else
                        frmCLSNATURE.Check5 = "1"
                    End If
                    If awork(5).Equals("0") Then
                        frmCLSNATURE.Check6 = "0"
                    Else
                        frmCLSNATURE.Check6 = "1"
                    End If
                    If awork(6).Equals("0") Then
                        frmCLSNATURE.Check7 = "0"
                    Else
                        frmCLSNATURE.Check7 = "1"
                    End If
                    If awork(7).Equals("0") Then
                        frmCLSNATURE.Check8 = "0"
                    Else
                        frmCLSNATURE.Check8 = "1"
                    End If
                    If awork(8).Equals("0") Then
                        frmCLSNATURE.Check9 = "0"
                    Else
                        frmCLSNATURE.Check9 = "1"
                    End If
                    If awork(9).Equals("0") Then
                        frmCLSNATURE.Check10 = "0"
                    Else
                        frmCLSNATURE.Check10 = "1"
                    End If
                    If awork(10).Equals("0") Then
                        frmCLSNATURE.Check11 = "0"
                    Else
                        frmCLSNATURE.Check11 = "1"
                    End If
                    If awork(11).Equals("0") Then
                        frmCLSNATURE.Check12 = "0"
                    Else
                        frmCLSNATURE.Check12 = "1"
                    End If
                    If awork(12).Equals("0") Then
                        frmCLSNATURE.Check13 = "0"
                    Else
                        frmCLSNATURE.Check13 = "1"
                    End If
                    If awork(13).Equals("0") Then
                        frmCLSNATURE.Check14 = "0"
                    Else
                        frmCLSNATURE.Check14 = "1"
                    End If
                End If
            Else
                frmCLSNATURE.Check1 = "0"
                frmCLSNATURE.Check2 = "0"
                frmCLSNATURE.Check3 = "0"
                frmCLSNATURE.Check4 = "0"
                frmCLSNATURE.Check5 = "0"
                frmCLSNATURE.Check6 = "0"
                frmCLSNATURE.Check7 = "0"
                frmCLSNATURE.Check8 = "0"
                frmCLSNATURE.Check9 = "0"
                frmCLSNATURE.Check10 = "0"
                frmCLSNATURE.Check11 = "0"
                frmCLSNATURE.Check12 = "0"
                frmCLSNATURE.Check13 = "0"
                frmCLSNATURE.Check14 = "0"
            End If
            If frmCLSNATURE.ShowDialog() = Windows.Forms.DialogResult.OK Then
                If frmCLSNATURE.Check1.Equals("0") And frmCLSNATURE.Check2.Equals("0") And frmCLSNATURE.Check3.Equals("0") And frmCLSNATURE.Check4.Equals("0") And frmCLSNATURE.Check5.Equals("0") And frmCLSNATURE.Check6.Equals("0") And frmCLSNATURE.Check7.Equals("0") And frmCLSNATURE.Check8.Equals("0") And frmCLSNATURE.Check9.Equals("0") And frmCLSNATURE.Check10.Equals("0") And frmCLSNATURE.Check11.Equals("0") And frmCLSNATURE.Check12.Equals("0") And frmCLSNATURE.Check13.Equals("0") And frmCLSNATURE.Check14.Equals("0") Then
                    Me.WorkCheckSeva_Save = False
                Else
                    Me.WorkCheckSeva = frmCLSNATURE.Check1 + "," + frmCLSNATURE.Check2 + "," + frmCLSNATURE.Check3 + "," + frmCLSNATURE.Check4 + "," + frmCLSNATURE.Check5 + "," + frmCLSNATURE.Check6 + "," + frmCLSNATURE.Check7 + "," + frmCLSNATURE.Check8 + "," + frmCLSNATURE.Check9 + "," + frmCLSNATURE.Check10 + "," + frmCLSNATURE.Check11 + "," + frmCLSNATURE.Check12 + "," + frmCLSNATURE.Check13 + "," + frmCLSNATURE.Check14
                    old_WorkCheckSeva = WorkCheckSeva
                    WorkCheckSeva_Save = True
                End If
            End If
        Catch ex As Exception
            MessageBox.Show("錯誤訊息 : " & ex.ToString(), APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Finally
            frmCLSNATURE.Dispose()
            frmCLSNATURE = Nothing
        End Try
    End Sub
    Private Sub Button11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button11.Click
        Dim _strId As String = WorkCLSUNI
        Dim _strId2 As String = "前公司基本"
        Dim bytes1 As Byte() = System.Text.Encoding.UTF8.GetBytes(_strId)
        Dim bytes2 As Byte() = System.Text.Encoding.UTF8.GetBytes(_strId2)
        '執行上傳網頁程式
        Call_uploadFormUrl("0", (System.Web.HttpUtility.UrlEncode(Convert.ToBase64String(bytes1))), sPAS, (System.Web.HttpUtility.UrlEncode(Convert.ToBase64String(bytes2))))

    End Sub

    Private Sub Button12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button12.Click
        Dim _strId As String = WorkCLSUNI

        Dim _strId2 As String = "前完工切結"
        Dim bytes1 As Byte() = System.Text.Encoding.UTF8.GetBytes(_strId)
        Dim bytes2 As Byte() = System.Text.Encoding.UTF8.GetBytes(_strId2)
        '執行上傳網頁程式
        Call_uploadFormUrl("2", (System.Web.HttpUtility.UrlEncode(Convert.ToBase64String(bytes1))), sPAS, (System.Web.HttpUtility.UrlEncode(Convert.ToBase64String(bytes2))))

    End Sub
    Private Sub Button13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button13.Click

        Dim tb As DataTable
        Dim db As DataGridView
        If DataGridView1.RowCount <> 0 Then
            Dim nIndex As Integer
            '讀取 .frl 檔
            FastReport.Utils.Res.LoadLocale(SystemPath + "\Chinese (Traditional).frl")

            nIndex = 0

            Try
                nIndex = DataGridView1.CurrentRow.Index
            Catch ex As Exception

            End Try
            Dim sq_WorkList_T1 As String
            Dim sq_WorkList_T2 As String
            Dim sq_WorkList_T3 As String
            Dim sq_WorkList_T4 As String
            Dim sq_WorkList_T5 As String

            Dim sq_WorklistRsp As String
            Dim sError As String
            sq_WorkList_T1 = ""
            sq_WorkList_T2 = "0"
            sq_WorkList_T3 = "0"
            sq_WorkList_T4 = "0"
            sError = "0"
            Dim bFailed As Boolean = False, sFailMsg As String = ""
            sq_WorkList_T1 = cWorkLib.GetDataFileName(EdtCASENO.Text) + "getClsWorkList_T_Print"
            sq_WorklistRsp = cWorkLib.SetJsonDataParam2Result("getClsWorkList_T_Print", sq_WorkList_T1, EdtCASENO.Text, sstatus, smsg)
            If sstatus <> "Y" Then bFailed = True : sFailMsg = smsg

            sq_WorkList_T5 = cWorkLib.GetDataFileName(EdtCASENO.Text) + "getCLSWORKINDEXKEY_Q"
            sq_WorklistRsp = cWorkLib.SetJsonDataParam2Result("getCLSWORKINDEXKEY_Q", sq_WorkList_T5, EdtCASENO.Text, sstatus, smsg)
            If sstatus <> "Y" Then bFailed = True : sFailMsg = smsg
            sq_WorkList_T2 = cWorkLib.SetJsonDataParam1Result("getClsmon_Hist_Count", EdtCASENO.Text, sstatus, smsg)
            If sstatus <> "Y" Then bFailed = True : sFailMsg = smsg
            sq_WorkList_T3 = cWorkLib.SetJsonDataParam1Result("getClsWorkList_T_SENDED2", EdtCASENO.Text, sstatus, smsg)
            If sstatus <> "Y" Then bFailed = True : sFailMsg = smsg
            '改傳 房屋+case與timestamp作為檔名
            sq_WorkList_T4 = cWorkLib.GetDataFileName(EdtCASENO.Text) + "getClsmon_Hist_Q"
            sq_WorklistRsp = cWorkLib.SetJsonDataParam2Result("getClsmon_Hist_Q", sq_WorkList_T4, EdtCASENO.Text, sstatus, smsg)

            If bFailed Then sstatus = "N" : smsg = sFailMsg
            If sstatus = "Y" Then
                cWorkLib.CallZipText(sq_WorkList_T1)
                cWorkLib.CallZipText(sq_WorkList_T4)
                cWorkLib.CallZipText(sq_WorkList_T5)
                tb = cPrintQueryWorkDetails.PrintWorkDetails(db, sDataFileName, nIndex, sq_WorkList_T1, sq_WorkList_T2, sq_WorkList_T3, EdtSENDEDc.Text, sError)
                Dim tb_Money As DataTable
                tb_Money = cPrintQueryWorkDetails.PrintWorkDetailsClsmon_Hist_Q(sq_WorkList_T4, sError)
                Dim tb_WORKINDEXKEY_Q As DataTable
                tb_WORKINDEXKEY_Q = cPrintQueryWorkDetails.PrintWorkDetailsgetCLSWORKINDEXKEY_Q(sq_WorkList_T5)
                Dim ds_Data As New DataSet
                ds_Data.Tables.Add(tb)
                Dim ds_Data_Money As New DataSet
                ds_Data_Money.Tables.Add(tb_Money)
                Dim ds_Data_WORKINDEXKEY_Q As New DataSet
                ds_Data_WORKINDEXKEY_Q.Tables.Add(tb_WORKINDEXKEY_Q)

                Dim report1 As New FastReport.Report

                If tb_Money.Rows.Count > 0 Then
                    report1.Load(SystemPath + "\fsrp\CLSWORK_T_Details.frx")
                Else
                    report1.Load(SystemPath + "\fsrp\CLSWORK_T_DetailsNO.frx")
                End If

                report1.RegisterData(ds_Data)
                report1.GetDataSource("CLSWORK_T_Details").Enabled = True

                report1.RegisterData(ds_Data_Money)
                report1.GetDataSource("CLSWORK_T_DetailsMONEY").Enabled = True

                report1.RegisterData(ds_Data_WORKINDEXKEY_Q)
                report1.GetDataSource("CLSWORKINDEXKEY_Q").Enabled = True

                Dim previewForm = New frmPreview

                Try
                    previewForm.sreport = report1
                    previewForm.Owner = Me
                    previewForm.ShowDialog()
                Catch ex As Exception
                    MessageBox.Show(ex.Message)
                Finally
                    previewForm.Close()
                    previewForm.Dispose()
                    previewForm = Nothing
                    Me.Show()
                End Try

                report1.Dispose()

                ds_Data = Nothing
                ds_Data_Money = Nothing
            Else
                MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Else
            MessageBox.Show("無工程案件可列印!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If

    End Sub
    Sub callExe(ByVal exeFile As String, ByVal param As String, ByVal wait As Boolean)
        If Not File.Exists(SystemPath + "\" + exeFile) Then
            MessageBox.Show("路徑下無此檔案!! " + SystemPath + "\" + exeFile, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            Return
        End If

        Shell("""" + SystemPath + "\" + exeFile + """ " + param, AppWinStyle.NormalFocus, wait)

    End Sub
    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        cWorkLib.CallBrowser(SystemPath + "\file\使用流程圖.html")
    End Sub
End Class
