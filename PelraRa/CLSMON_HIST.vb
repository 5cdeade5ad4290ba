''' <summary>
''' Holds one record in eight string auto-properties with no logic, so callers must parse or
''' validate every value.
''' </summary>
Public Class CLSMON_HIST
    Public Property CASENO As String
    Public Property SEQ As String
    Public Property MONEY As String
    Public Property MONTYPE As String
    Public Property CR_DATE As String
    Public Property UP_DATE As String
    Public Property OP_USER As String
    Public Property DATAID As String

End Class
