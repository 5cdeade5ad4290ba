''' <summary>
''' Holds two String values in private backing fields; each property reads or writes its own field
''' directly, with no validation, so unset values stay Nothing.
''' </summary>
Public Class CLS_CLIS

    Private cLSUNIField As String

    Private cLSNUMField As String

    Public Property CLSUNI() As String
        Get
            Return Me.cLSUNIField
        End Get
        Set(ByVal value As String)
            Me.cLSUNIField = value
        End Set
    End Property

    Public Property CLSNUM() As String
        Get
            Return Me.cLSNUMField
        End Get
        Set(ByVal value As String)
            Me.cLSNUMField = value
        End Set
    End Property
End Class
