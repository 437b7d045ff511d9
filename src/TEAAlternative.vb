''' <summary>
''' Holds one equipment alternative's number and its text-valued fields, each of which starts as an
''' empty string rather than Nothing.
''' </summary>
Public Class TEAAlternative
    Property AltNum As Integer
    Property Make As String = ""
    Property Model As String = ""
    Property Type As String = ""
    Property Cost As String = ""
    Property Maint As String = ""
    Property Labor As String = ""
    Property Energy As String = ""
    Property Footprint As String = ""
    Property Capacity As String = ""
End Class
