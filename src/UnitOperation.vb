''' <summary>
''' Groups a category and industry, a named next step with its percentage, string-keyed dictionary
''' lists for products, dry waste, wet waste and water outputs, and equipment type names.
''' </summary>
Public Class UnitOperation
    Public Property Category As String
    Public Property Industry As String
    Public Property ToNextName As String
    Public Property ToNextPercent As Double
    Public Property ProductNames As List(Of Dictionary(Of String, Object))
    Public Property WasteDryNames As List(Of Dictionary(Of String, Object))
    Public Property WasteWetNames As List(Of Dictionary(Of String, Object))
    Public Property WaterOutNames As List(Of Dictionary(Of String, Object))
    Public Property EquipmentTypes As List(Of String)
End Class
