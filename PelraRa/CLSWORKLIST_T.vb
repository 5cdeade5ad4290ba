''' <summary>
''' Holds one record as eleven string auto-properties without logic. CASENO, SEQ and MONEY match
''' CLSMON_HIST, SENDED matches CLSWORK_T, and CLSYY matches CLSVALUE_T.
''' </summary>
Public Class CLSWORKLIST_T
    Public Property CASENO As String
    Public Property SEQ As String
    Public Property YYYMM As String
    Public Property MONEY As String
    Public Property TICKET As String
    Public Property SENDED As String
    Public Property CR_DATE As String
    Public Property UP_DATE As String
    Public Property OP_USER As String
    Public Property DATAID As String
    Public Property CLSYY As String
End Class
