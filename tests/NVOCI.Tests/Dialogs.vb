Imports System.Reflection
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Answers every message box (and any other modal form the test names) that the program opens
''' while a test runs, so that no test waits on a dialog. The texts shown are kept in Shown.
''' </summary>
Public Class Dialogs
    Implements IDisposable

    Public ReadOnly Shown As New List(Of String)
    Public MessageAnswer As DialogResult = DialogResult.Yes
    ''' <summary>Called with each other modal form; it fills the form and returns the result to close it with.</summary>
    Public FormAnswer As Func(Of Form, DialogResult)
    Private WithEvents tmr As New Timer With {.Interval = 100}
    '程式以 ShowDialog 開的畫面關閉後不會釋放;與其 Owner 一同由 Mono 的終結器釋放時會出錯而中止整個測試,故於此釋放
    Private ReadOnly modals As New HashSet(Of Form)

    Public Sub New()
        tmr.Start()
    End Sub

    Private Sub Answer() Handles tmr.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
            If f.Modal Then modals.Add(f)
            If f.GetType().Name = "MessageBoxForm" Then
                Shown.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                f.DialogResult = MessageAnswer
            ElseIf f.Modal AndAlso FormAnswer IsNot Nothing Then
                Dim result As DialogResult = FormAnswer(f)
                If result <> DialogResult.None Then f.DialogResult = result
            End If
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        tmr.Stop()
        tmr.Dispose()
        For Each f As Form In modals.Where(Function(x) Not x.Visible)
            f.Dispose()
        Next
    End Sub
End Class
