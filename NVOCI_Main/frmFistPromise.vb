''' <summary>
''' 首次約定: 顯示卡片持有人,使用者同意約定事項後以 OK 關閉。登入畫面 (frmnvocimain) 先填入卡片資料
''' (sIdno、sName、sIssuerName…),本畫面補上送往 data/add/CLS 的 sID、sTECCTP、sTECTYP 與 sBirthday。
''' </summary>
Public Class frmFistPromise
    Dim APP_NAME As String = "營造業承攬工程申報系統"

    ''' <summary>
    ''' The login screen sets these properties before the form is shown, and Load reads them.
    ''' </summary>
    Public Property sIdno As String = ""
    Public Property sName As String = ""
    Public Property sIssuerName As String = ""
    Public Property snotAfter As String = ""
    Public Property snotBefore As String = ""
    Public Property sEmail As String = ""
    Public Property sCertSerialNnumber As String = ""
    Public Property sGetCardNO As String = ""
    Public Property sr0 As String = ""
    Public Property sPWD As String = ""

    Public Property sID As String = ""
    Public Property sTECCTP As String = ""
    Public Property sTECTYP As String = ""
    Public Property sBirthday As String = ""

    Private Sub frmFistPromise_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The ID sent on is the ID number read from the card.
        sID = sIdno
        ' 簽發者為工商憑證管理中心者為工商憑證,其餘為自然人憑證;憑證類別記簽發的憑證管理中心。
        If sIssuerName.Contains("工商") Then
            sTECCTP = "工商憑證"
        Else
            sTECCTP = "自然人憑證"
        End If
        ' The certificate type keeps the full issuer name, while sTECCTP holds only the two-way
        ' category.
        sTECTYP = sIssuerName
        LblName.Text = sName
        LblID.Text = sIdno
        LblTECCTP.Text = sTECCTP
        ' 工商憑證沒有出生年月日
        EdtBirthday.Enabled = sTECCTP.Equals("自然人憑證")
    End Sub

    Private Sub Button1_Click(sender As Object, e As EventArgs) Handles Button1.Click
        ' Without the agreement box ticked, the form stays open and no result is set.
        If CheckBox1.Checked = False Then
            MessageBox.Show("請勾選同意首次約定事項!!", APP_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Exit Sub
        End If
        ' The birthday is taken as typed, with no format check. For a business certificate the box
        ' is disabled, so it holds whatever text it already had.
        sBirthday = EdtBirthday.Text
        ' Setting DialogResult closes the modal form, and the caller then reads sID, sTECCTP,
        ' sTECTYP and sBirthday.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub Button2_Click(sender As Object, e As EventArgs) Handles Button2.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
