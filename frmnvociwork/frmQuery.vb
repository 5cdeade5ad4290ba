''' <summary>
''' Search dialog of the work screen. The caller sets cd_CLS_CLIS (the companies the user may file
''' for); on 查詢 the form returns OK with the conditions: CLSUNI "" means every company, and
''' FINISHED / SENDED are the status codes ("" for any).
''' </summary>
Public Class frmQuery

    Public Property cd_CLS_CLIS As List(Of PelraRa.CLS_CLIS)

    Public Property CASENO As String = ""
    Public Property CLSUNI As String = ""
    Public Property CLSUNI_NAME As String = ""
    Public Property WORKNAME As String = ""
    Public Property P01_NAME As String = ""
    Public Property FINISHED As String = ""
    Public Property SENDED As String = ""
    Public Property OP_USER As String = ""

    Private Sub frmQuery_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        CombCLSUNI.Items.Add("")
        If cd_CLS_CLIS IsNot Nothing Then
            For Each cls As PelraRa.CLS_CLIS In cd_CLS_CLIS
                CombCLSUNI.Items.Add(cls.CLSUNI & " " & cls.CLSNUM)
            Next
        End If
        CombCLSUNI.SelectedIndex = 0
        CombFINISHED.SelectedIndex = 0
        CombSENDED.SelectedIndex = 0
    End Sub

    Private Sub ButQuery_Click(sender As Object, e As EventArgs) Handles ButQuery.Click
        CASENO = EdtCASENO.Text.Trim
        If CombCLSUNI.SelectedIndex > 0 Then
            CLSUNI = cd_CLS_CLIS(CombCLSUNI.SelectedIndex - 1).CLSUNI
            CLSUNI_NAME = cd_CLS_CLIS(CombCLSUNI.SelectedIndex - 1).CLSNUM
        Else
            CLSUNI = ""
            CLSUNI_NAME = ""
        End If
        WORKNAME = EdtWORKNAME.Text.Trim
        P01_NAME = EdtP01_NAME.Text.Trim
        FINISHED = Microsoft.VisualBasic.Left(CombFINISHED.Text, 1)
        SENDED = Microsoft.VisualBasic.Left(CombSENDED.Text, 1)
        OP_USER = EdtOP_USER.Text.Trim
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
