''' <summary>
''' Holds one expense entry: description, optional block number, amount and operation.
''' </summary>
Public Class ExpenseItem
    Public Property Description As String
    Public Property BlockNumber As Integer?
    Public Property Amount As Double
    Public Property Operation As String
End Class
