''' <summary>
''' Carries one record in fifteen string auto-properties and no behavior, so each field starts as
''' Nothing. CASENO, CR_DATE, UP_DATE, OP_USER and DATAID recur in every class here, and FINISHED
''' also appears in CLSWORK_T.
''' </summary>
Public Class CLSVALUE_T
    Public Property CASENO As String
    Public Property SEQNO As String
    Public Property CLSUNI As String
    Public Property CLSYY As String
    Public Property CLSSUN As String
    Public Property CLSTOTAL As String
    Public Property CLSWORKVAL As String
    Public Property CLSDAT As String
    Public Property MOBILE As String
    Public Property EMAIL As String
    Public Property CR_DATE As String
    Public Property UP_DATE As String
    Public Property OP_USER As String
    Public Property DATAID As String
    Public Property FINISHED As String
End Class
