Imports System.IO

''' <summary>
''' Puts a fake xdg-open first on PATH, so what the program opens in the browser is recorded instead of shown.
''' </summary>
Public Class Browser
    Private Shared ReadOnly sBin As String = Path.Combine(Path.GetTempPath(), "nvoci-browser-" & Process.GetCurrentProcess().Id)
    Private Shared ReadOnly sOpened As String = Path.Combine(sBin, "opened.txt")

    Public Sub New()
        If Not File.Exists(Path.Combine(sBin, "xdg-open")) Then
            Directory.CreateDirectory(sBin)
            File.WriteAllText(Path.Combine(sBin, "xdg-open"), "#!/bin/sh" & vbLf & "echo ""$1"" >> """ & sOpened & """" & vbLf)
            Process.Start("chmod", "+x " & Path.Combine(sBin, "xdg-open")).WaitForExit()
        End If
        '每次都放到最前面 (其他測試也可能在 PATH 前放了別的 xdg-open)
        Dim others As IEnumerable(Of String) = Environment.GetEnvironmentVariable("PATH").Split(":"c).Where(Function(d) d <> sBin)
        Environment.SetEnvironmentVariable("PATH", String.Join(":", {sBin}.Concat(others)))
        File.Delete(sOpened)
    End Sub

    ''' <summary>The addresses opened since this was made, once <paramref name="iCount"/> have arrived (or after 5 s).</summary>
    Public Function Opened(ByVal iCount As Integer) As String()
        Dim lines As String() = {}
        For i As Integer = 1 To 50
            If File.Exists(sOpened) Then lines = File.ReadAllLines(sOpened)
            If lines.Length >= iCount Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return lines
    End Function
End Class
