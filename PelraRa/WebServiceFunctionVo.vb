''' <summary>
''' Wraps a single String value, param, with no logic or validation.
''' </summary>
Public Class WebServiceFunctionVo
    Public Property param As String
End Class
