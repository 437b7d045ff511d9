''' <summary>
''' Row model for the review grid: one AI alternative's equipment fields, whether it is checked for
''' use, and its chosen target slot.
''' </summary>
Public Class ReviewRow
    Property UseIt As Boolean
    Property AIAlt As Integer
    Property Make As String
    Property Model As String
    Property Type As String
    Property Cost As String
    Property Maint As String
    Property Labor As String
    Property Energy As String
    Property Footprint As String
    Property Capacity As String
    Property AssignTo As Integer  ' 2..4
End Class
