' Lets a user change the password of an account identified by a registration number and a user ID,
' then closes the form. The caller sets WorkCLSUNI, WorkUSERID and FirstSetup before showing the
' form. Load copies the first two into the text boxes, and when FirstSetup is "Y" it locks them.
' Button1 runs CheckDate, a chain of local checks that ends with a remote check of the old
' password, and the update call runs only when that chain returns an empty message.
Imports CylaZa
Imports System.Web



''' <summary>
''' Plain holder pairing a code sequence value with its description; the constructor sets both, and
''' the properties can replace them.
''' </summary>
Public Class MailItem
    Private mcode_seq As String
    Private mcode_desc As String

    Public Sub New(code_seq As String, code_desc As String)
        Me.mcode_seq = code_seq
        Me.mcode_desc = code_desc
    End Sub
    Public Property code_seq() As String
        Get
            code_seq = mcode_seq
        End Get
        Set(ByVal value As String)
            mcode_seq = value
        End Set
    End Property

    Public Property code_desc() As String
        Get
            code_desc = mcode_desc
        End Get
        Set(ByVal value As String)
            mcode_desc = value
        End Set
    End Property
End Class


Partial Public Class frmPasswordchange
    Dim cFirstSetup_Lib As New FirstSetup_Lib
    Dim APP_NAME As String = "營造業承攬工程申報系統"

    Public Property WorkUSERID As String
    Public Property WorkCLSUNI As String
    Public Property FirstSetup As String
    ''' <summary>
    ''' sstatus and smsg are passed to each SetJsonDataParam3 call and read back in Button1_Click;
    ''' CLSUNI_NAME keeps the result of the old-password check.
    ''' </summary>
    Dim sstatus, smsg, CLSUNI_NAME As String

    ''' <summary>
    ''' Each check runs only while ErrMsg is still empty, so only the first failure is reported and
    ''' focus moves to that field; an empty return means every check passed.
    ''' </summary>
    Public Function CheckDate() As String
        Dim ErrMsg As String = ""

        If ErrMsg.Equals("") Then
            If EdtWorkCLSUNI.Text.Equals("") Then
                ErrMsg = "營造業登記證號  : " & "此欄位不可為空白"
                EdtWorkCLSUNI.Focus()
            End If
        End If

        If ErrMsg.Equals("") Then
            If EdtWorkUSERID.Text.Equals("") Then
                ErrMsg = "使用者帳號  : " & "此欄位不可為空白"
                EdtWorkUSERID.Focus()
            End If
        End If
        If ErrMsg.Equals("") Then
            If EdtOldPassWord.Text.Equals("") Then
                ErrMsg = "舊密碼  : " & "此欄位不可為空白"
                EdtOldPassWord.Focus()
            End If
        End If
        If ErrMsg.Equals("") Then
            If EdtPassWord.Text.Equals("") Then
                ErrMsg = "新密碼  : " & "此欄位不可為空白"
                EdtPassword.Focus()
            End If
        End If
        If ErrMsg.Equals("") Then
            If EdtPassWord1.Text.Equals("") Then
                ErrMsg = "新密碼核對  : " & "此欄位不可為空白"

                EdtPassword1.Focus()
            End If
        End If
        If ErrMsg.Equals("") Then
            If Not EdtPassWord1.Text.Equals("") And Not EdtPassWord.Text.Equals("") Then
                If Not EdtPassword1.Text = EdtPassword.Text Then

                    ErrMsg = "新密碼與核對新密碼輸入錯誤,請重新輸入!!"
                    EdtPassword1.Focus()
                End If
            End If
        End If
        If (ErrMsg.Equals("")) Then
            ' The two new entries already match by this point, so this fires exactly when the old
            ' password equals the new one.
            If (EdtPassword1.Text = EdtPassword.Text And EdtOldPassWord.Text = EdtPassword.Text) Then
                ErrMsg = "舊密碼不可與新密碼相同,請重新輸入!!"
                EdtPassword.Focus()
            End If
        End If
        If ErrMsg.Equals("") Then
            ' Reached only after every local check passes; an empty returned name is treated as a
            ' wrong old password.
            CLSUNI_NAME = cFirstSetup_Lib.SetJsonDataParam3("getCheckCLSMP", EdtWorkUSERID.Text, EdtOldPassWord.Text, EdtWorkCLSUNI.Text, sstatus, smsg)
            If CLSUNI_NAME.Equals("") Then
                ErrMsg = "舊密碼輸入錯誤,請重新輸入!!"
                EdtOldPassWord.Focus()
            Else

            End If
        End If

        If ErrMsg.Equals("") Then
            ' Counts characters: "abc" (3) fails and "abcd" (4) passes. These length checks come
            ' after the remote call, so a short new password still triggers that call.
            If Len(EdtPassWord.Text) < 4 Then
                ErrMsg = "新密碼  : " & "您輸入的密碼必須大於4碼!!"
                EdtPassword.Focus()
            End If
        End If
        If (ErrMsg.Equals("")) Then
            If (Len(EdtPassword1.Text) < 4) Then
                ErrMsg = "新密碼核對  : " & "您輸入的密碼必須大於4碼!!"
                EdtPassword1.Focus()
            End If
        End If
        Return ErrMsg
    End Function

    Private Sub frmPasswordchange_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' FirstSetup must be set before Load runs, because calling Equals on Nothing throws.
        If FirstSetup.Equals("Y") Then
            EdtWorkCLSUNI.Enabled = False
            EdtWorkUSERID.Enabled = False
        End If
        EdtWorkCLSUNI.Text = WorkCLSUNI
        EdtWorkUSERID.Text = WorkUSERID
    End Sub

    ''密碼
    Private Sub EdtOldPassWord_LostFocus(sender As Object, e As EventArgs) Handles EdtOldPassWord.LostFocus
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ''資料正確性檢查
        Dim ErrMsg As String = CheckDate()
        If ErrMsg.Equals("") Then
            ' Sends the confirmation entry, which equals EdtPassWord.Text once CheckDate has
            ' passed.
            cFirstSetup_Lib.SetJsonDataParam3("UPDCLSMP", EdtWorkCLSUNI.Text, EdtWorkUSERID.Text, EdtPassWord1.Text, sstatus, smsg)
            ' Success is judged only by sstatus being "Y"; any other value shows smsg and returns
            ' focus to the registration field.
            If (sstatus.Equals("Y")) Then
                MessageBox.Show("密碼已更新成功,請重新啟動程式!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            Else
                MessageBox.Show("錯誤訊息 : " & smsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                EdtWorkCLSUNI.Focus()
            End If
        Else
            MessageBox.Show("儲存時發生問題: " & ErrMsg, APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End If
    End Sub

    ''' <summary>
    ''' Closes without sending any update.
    ''' </summary>
    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.Close()
    End Sub

End Class
