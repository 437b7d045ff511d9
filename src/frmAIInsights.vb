' Unfinished: only the members the equipment comparison uses; the AI issue completes this window.
Public Class frmAIInsights
    Inherits Form

    Public Property TargetForm As frmAnalyzeEquipment

    Public Sub New(csvData As String)
    End Sub

    Public Sub New(blockInfo As String, equipmentSummary As String, inputMaterials As String, outputMaterials As String)
    End Sub
End Class
