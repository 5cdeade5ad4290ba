' Stand-in for DevComponents DotNetBar (a commercial WinForms control library that no package
' registry serves). It holds only the members that this program's forms use, built on the
' standard WinForms controls: BalloonTip shows its caption and text as a balloon tooltip, and
' CheckBoxX is a CheckBox that carries the style settings the Designer assigns.
Imports System.ComponentModel
Imports System.Windows.Forms

Namespace DevComponents.DotNetBar
    Public Enum eCornerType
        Square
    End Enum

    Public Enum eDotNetBarStyle
        StyleManagerControlled
    End Enum

    Public Class ElementStyle
        Public Property CornerType As eCornerType
    End Class

    ''' <summary>Balloon tip per control: a caption and a text, shown while the mouse rests on it.</summary>
    Public Class BalloonTip
        Inherits Component

        Private ReadOnly tip As New ToolTip With {.IsBalloon = True}
        Private ReadOnly captions As New Dictionary(Of Control, String)

        Public Sub New()
            AddHandler tip.Popup, Sub(sender, e) tip.ToolTipTitle = If(captions.ContainsKey(e.AssociatedControl), captions(e.AssociatedControl), "")
        End Sub

        ''' <summary>Seconds the balloon stays open.</summary>
        Public Property AutoCloseTimeOut As Integer
            Get
                Return tip.AutoPopDelay \ 1000
            End Get
            Set(value As Integer)
                tip.AutoPopDelay = value * 1000
            End Set
        End Property

        Public Sub SetBalloonCaption(ByVal ctl As Control, ByVal caption As String)
            captions(ctl) = caption
        End Sub


        Public Sub SetBalloonText(ByVal ctl As Control, ByVal text As String)
            tip.SetToolTip(ctl, text)
        End Sub

    End Class
End Namespace

Namespace DevComponents.DotNetBar.Controls
    Public Class CheckBoxX
        Inherits CheckBox

        Public ReadOnly Property BackgroundStyle As New ElementStyle
        Public Property CheckValue As Object
        Public Property Style As eDotNetBarStyle
    End Class
End Namespace
