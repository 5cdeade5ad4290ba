''' <summary>
''' Holds a String status plus Integer msg and data, with no logic.
''' </summary>
Public Class WebJsonTxt
    Property status As String
    Property msg As Integer
    Property data As Integer
End Class
