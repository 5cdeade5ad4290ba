''' <summary>
''' Stores one record in thirty-six string auto-properties with no methods, constructor or
''' validation, so every field starts as Nothing and keeps whatever text callers assign. Values such
''' as MONEY_A through MONEY_E, PRICE and VALID_MONTH are strings too, so any arithmetic or
''' comparison requires parsing in calling code. The class shares CASENO, SEQNO, CLSUNI and FINISHED
''' with CLSVALUE_T and SENDED with CLSWORKLIST_T. These classes are linked only by matching
''' property names, not by a common base type.
''' </summary>
Public Class CLSWORK_T
    Public Property CASENO As String
    Public Property SEQNO As String
    Public Property USERID As String
    Public Property CLSUNI As String
    Public Property INDEX_KEY As String
    Public Property LICENSE_DESC As String
    Public Property WORKNAME As String
    Public Property WORKAREA As String
    Public Property MONEY_A As String
    Public Property MONEY_B As String
    Public Property MONEY_C As String
    Public Property MONEY_D As String
    Public Property MONEY_E As String
    Public Property P01_NAME As String
    Public Property P04_NAME As String
    Public Property COMMENCE_DATE As String
    Public Property PRE_COMPLETE_DATE As String
    Public Property COMPLETE_DATE As String
    Public Property VALID_MONTH As String
    Public Property PRICE As String
    Public Property USE_INDEX_KEY As String
    Public Property USE_LICENSE_DESC As String
    Public Property FINISHED As String
    Public Property SENDED As String
    Public Property CR_DATE As String
    Public Property UP_DATE As String
    Public Property OP_USER As String
    Public Property GUID As String
    Public Property DATAID As String
    Public Property SIGN_DATE As String
    Public Property MON_HIST_ALL As String
    Public Property DESIGN_NAME As String
    Public Property CLSNATURE As String
    Public Property WORKPAGE As String
    Public Property WorkCheckSeva As String
    Public Property WORKPAGE1 As String
End Class
