' Holds the state of a Windows Forms form that works with a DataView: private working fields,
' public properties carrying user, branch, version and login context, an enum naming the current
' data operation, and the designer's control fields. It is one part of a partial class, so these
' members are shared with the form's other parts.
Imports System.IO                        '檔案輸出目錄
Imports System.Drawing.Text
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports FastReport

Imports System.Media
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmnvociWork
    Inherits System.Windows.Forms.Form

    Private sDataFileName As String
    Private sstatus As String
    Private smsg As String
    Private NowRowC As Integer

    Private drv As System.Data.DataRowView                  '資料橫座標
    Private MyDataView As System.Data.DataView

    Private oldDataCount As String

    Public Property WorkUSERID As String                     '報告人員帳號
    Public Property WorkUSERID_Name As String                  '報告人員姓名

    Public Property WorkCLSUNI As String                     '報告分會-保留字
    Public Property CLSUNI_NAME As String                    '報告分會-保留字

    Public Property sVer As String
    Public Property PAS_NAME As String
    Public Property sPAS As String
    Public Property AUTHORITY As String
    Private DataStatusName As String                          '資料庫模式顯示好讀名稱
    ''' <summary>
    ''' Starts as Delete, because an unassigned enum field holds 0 and Delete is the member whose
    ''' value is 0.
    ''' </summary>
    Private DataStatus As DataType

    ''' <summary>
    ''' The values are fixed explicitly from 0 to 6, so casting a stored Integer back gives the same
    ''' member; for example, 2 becomes Insert.
    ''' </summary>
    Private Enum DataType As Integer
        Delete = 0      '刪除
        Updata = 1      '更新
        Insert = 2      '新增
        Clear = 3       '清除
        Save = 4        '儲存
        Query = 5       '查詢
        othen = 6       '其他
    End Enum

    Private sCLISNAME As String

    Public Property sLonginType As String                   '登入模式(工作分會/聯絡分會)
    ''' <summary>
    ''' Both properties start as empty strings rather than Nothing, so string members such as Length
    ''' can be called on them before any assignment.
    ''' </summary>
    Public Property WorkCheckSeva As String = ""                   '允許工作檢查分會
    Public Property old_WorkCheckSeva As String = ""                   '允許工作檢查分會

    ''' <summary>
    ''' This property has no initializer, so it stays Nothing until it is assigned.
    ''' </summary>
    Public Property cd_CLS_CLIS As List(Of PelraRa.CLS_CLIS)

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' WithEvents lets methods attach to these controls' events through Handles clauses.
    ''' </summary>
    Friend WithEvents Button8 As System.Windows.Forms.Button
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents Button7 As System.Windows.Forms.Button
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents EdtWORKPAGE1 As System.Windows.Forms.TextBox
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Button12 As System.Windows.Forms.Button
    Friend WithEvents Button11 As System.Windows.Forms.Button
    Friend WithEvents Button13 As System.Windows.Forms.Button
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents BalloonTip1 As DevComponents.DotNetBar.BalloonTip
    Friend WithEvents PictureBox4 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox3 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel

End Class
