''' <summary>
''' Holds one record as seventeen auto-implemented String properties with no logic, validation or
''' defaults, so every field, the date-named ones included, stays Nothing until a caller assigns it
''' text.
''' </summary>
Public Class CLSWORKINDEXKEY
    Property CASENO As String
    Property SEQ As String
    Property YYY As String
    Property KIND As String
    Property NO1 As String
    Property INDEX_KEY As String
    Property LICENSE_DESC As String
    Property COMMENCE_DATE As String
    Property PRE_COMPLETE_DATE As String
    Property COMPLETE_DATE As String
    Property USE_INDEX_KEY As String
    Property USE_LICENSE_DESC As String
    Property CR_DATE As String
    Property UP_DATE As String
    Property OP_USER As String

    Property DATAID As String

    Property PAS As String
End Class
