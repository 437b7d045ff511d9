Partial Class Form1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Every control here is declared WithEvents, so a method in any part of Form1 that names one
    ''' in a Handles clause is attached to its events, and that link moves to whatever instance is
    ''' later assigned to the field; until one is assigned, the field is Nothing and raises no
    ''' events.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NewToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CopyBlockFlowDiagramToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExitToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As ToolStripSeparator
    Friend WithEvents ExportPLToExcelToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As ToolStripSeparator
    ''' <summary>
    ''' Friend access lets other code in the same assembly reach these menu items directly, not only
    ''' Form1 itself.
    ''' </summary>
    Friend WithEvents AnalyzeToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ProfitAndLossAnalysisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents UnitOperationsAnalysisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ThroughputSensitivityToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents IngredientsCostAnalysisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents SalePricesCostAnalysisToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HelpToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WhatIsTEAToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WhatIsProfitAndLossStatementToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents WhatIsBFDToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents LearnByRunningACaseStudyToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AboutTEANevigatorToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EquipmentComparisonToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents PackMaterialsCostAnalysisToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' The toolbar buttons are separate objects from the menu items, so a button and a menu entry
    ''' share behavior only when a handler lists both in its Handles clause.
    ''' </summary>
    Friend WithEvents ToolStrip1 As ToolStrip
    Friend WithEvents ToolStripOpen As ToolStripButton
    Friend WithEvents ToolStripSave As ToolStripButton
    Friend WithEvents ToolStripSaveAs As ToolStripButton
    Friend WithEvents ToolStripSeparator3 As ToolStripSeparator
    Friend WithEvents ToolStripUp As ToolStripButton
    Friend WithEvents ToolStripDown As ToolStripButton
    Friend WithEvents ToolStripDelete As ToolStripButton
    Friend WithEvents ToolStripProcess As ToolStripButton
    Friend WithEvents ToolStripDetails As ToolStripButton
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    ''' <summary>
    ''' Separators such as ToolStripSeparator5 have no behavior of their own; they are declared
    ''' WithEvents like the rest but only divide the strip visually.
    ''' </summary>
    Friend WithEvents ToolStripAnlzPL As ToolStripButton
End Class
