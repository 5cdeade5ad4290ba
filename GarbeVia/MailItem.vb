''' <summary>
''' Both values are set only by the constructor, and no member reads them back.
''' </summary>
Public Class MailItem
    '宣告郵遞區號的變數
    Private mcode_seq As String
    Private mcode_desc As String
    '透過建構函式設定物件內容
    Public Sub New(ByVal code_seq As String, ByVal code_desc As String)
        mcode_seq = code_seq
        mcode_desc = code_desc
    End Sub

End Class
