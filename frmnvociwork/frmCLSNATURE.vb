''' <summary>
''' Lets a user toggle fourteen check boxes and carries their states in and out through the string
''' properties Check1 to Check14, each holding "1" for checked or "0" otherwise. On load the form
''' copies those properties onto the boxes, and closing through either button copies the boxes back.
''' A caller assigns all fourteen properties, shows the form, then reads them back, taking a
''' DialogResult of OK as a confirmed entry. Any exception during a copy is caught and reported in a
''' message box.
''' </summary>
Public Class frmCLSNATURE
    ''' <summary>
    ''' Caption used by both error message boxes.
    ''' </summary>
    Dim APP_NAME As String = "營造業承攬工程申報系統"
    Dim SystemPath As String = Application.StartupPath
    ''' <summary>
    ''' Only the exact string "1" reads as checked in SetCheckBox; any other value, such as "0" or
    ''' "True", clears the matching box.
    ''' </summary>
    Public Property Check1 As String
    Public Property Check2 As String
    Public Property Check3 As String
    Public Property Check4 As String
    Public Property Check5 As String
    Public Property Check6 As String
    Public Property Check7 As String
    Public Property Check8 As String
    Public Property Check9 As String
    Public Property Check10 As String
    Public Property Check11 As String
    Public Property Check12 As String
    Public Property Check13 As String
    Public Property Check14 As String

    '取回所有CheckBOX值
    Public Sub GetCheckBox()
        Try
            ' The integers 1 and 0 are converted implicitly to the strings "1" and "0", the form
            ' SetCheckBox compares against, so a round trip through the form keeps each state.
            If Me.CheckBox1.Checked = True Then Me.Check1 = 1 Else Me.Check1 = 0
            If Me.CheckBox2.Checked = True Then Me.Check2 = 1 Else Me.Check2 = 0
            If Me.CheckBox3.Checked = True Then Me.Check3 = 1 Else Me.Check3 = 0
            If Me.CheckBox4.Checked = True Then Me.Check4 = 1 Else Me.Check4 = 0
            If Me.CheckBox5.Checked = True Then Me.Check5 = 1 Else Me.Check5 = 0
            If Me.CheckBox6.Checked = True Then Me.Check6 = 1 Else Me.Check6 = 0

            If Me.CheckBox7.Checked = True Then Me.Check7 = 1 Else Me.Check7 = 0
            If Me.CheckBox8.Checked = True Then Me.Check8 = 1 Else Me.Check8 = 0
            If Me.CheckBox9.Checked = True Then Me.Check9 = 1 Else Me.Check9 = 0
            If Me.CheckBox10.Checked = True Then Me.Check10 = 1 Else Me.Check10 = 0
            If Me.CheckBox11.Checked = True Then Me.Check11 = 1 Else Me.Check11 = 0
            If Me.CheckBox12.Checked = True Then Me.Check12 = 1 Else Me.Check12 = 0
            If Me.CheckBox13.Checked = True Then Me.Check13 = 1 Else Me.Check13 = 0
            If Me.CheckBox14.Checked = True Then Me.Check14 = 1 Else Me.Check14 = 0
        Catch eee As Exception
            MessageBox.Show("儲存時發生問題: " & eee.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    '調入所有CheckBOX值
    Public Sub SetCheckBox()
        Try
            ' A property left as Nothing makes its Equals call throw, so that box and every later
            ' one keep their designer defaults; with Check1 unset, no box is loaded.
            If Me.Check1.Equals("1") Then Me.CheckBox1.Checked = True Else Me.CheckBox1.Checked = False
            If Me.Check2.Equals("1") Then Me.CheckBox2.Checked = True Else Me.CheckBox2.Checked = False
            If Me.Check3.Equals("1") Then Me.CheckBox3.Checked = True Else Me.CheckBox3.Checked = False
            If Me.Check4.Equals("1") Then Me.CheckBox4.Checked = True Else Me.CheckBox4.Checked = False
            If Me.Check5.Equals("1") Then Me.CheckBox5.Checked = True Else Me.CheckBox5.Checked = False
            If Me.Check6.Equals("1") Then Me.CheckBox6.Checked = True Else Me.CheckBox6.Checked = False
            If Me.Check7.Equals("1") Then Me.CheckBox7.Checked = True Else Me.CheckBox7.Checked = False
            If Me.Check8.Equals("1") Then Me.CheckBox8.Checked = True Else Me.CheckBox8.Checked = False
            If Me.Check9.Equals("1") Then Me.CheckBox9.Checked = True Else Me.CheckBox9.Checked = False
            If Me.Check10.Equals("1") Then Me.CheckBox10.Checked = True Else Me.CheckBox10.Checked = False
            If Me.Check11.Equals("1") Then Me.CheckBox11.Checked = True Else Me.CheckBox11.Checked = False
            If Me.Check12.Equals("1") Then Me.CheckBox12.Checked = True Else Me.CheckBox12.Checked = False
            If Me.Check13.Equals("1") Then Me.CheckBox13.Checked = True Else Me.CheckBox13.Checked = False
            If Me.Check14.Equals("1") Then Me.CheckBox14.Checked = True Else Me.CheckBox14.Checked = False

        Catch eee As Exception
            MessageBox.Show("儲存時發生問題: " & eee.ToString, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Answering No leaves the form open with nothing stored.
        Dim MyRes As DialogResult = MessageBox.Show("是否已完成輸入?", "查詢條件輸入", MessageBoxButtons.YesNo)
        If DialogResult.Yes = MyRes Then
            Call GetCheckBox()
            ' Setting OK is what separates this confirmed path from Button2 for a caller using
            ' ShowDialog.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        ' Values are copied back here too, but closing without setting DialogResult gives a
        ' ShowDialog caller Cancel, so the properties can have changed even on a Cancel result.
        Call GetCheckBox()
        Me.Close()
    End Sub

    Private Sub frmCLSNATURE_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Load runs before the form appears, so the caller has to assign every Check property
        ' before showing it.
        Call SetCheckBox()
    End Sub
End Class
