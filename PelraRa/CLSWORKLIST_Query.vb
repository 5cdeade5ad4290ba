''' <summary>
''' Carries seven auto-implemented String properties with no behaviour; any left unassigned stays
''' Nothing.
''' </summary>
Public Class CLSWORKLIST_Query

    Property CASENO As String
    Property CLSUNI As String
    Property WORKNAME As String
    Property P01_NAME As String
    Property FINISHED As String
    Property SENDED As String

    Property OP_USER As String
End Class
