''' <summary>
''' Plain data classes that hold one project's settings, with no methods of their own. ProjectFile
''' groups them: one ProcessProps of scalar settings with defaults, wrapper classes that each own a
''' single list of line records for ingredients, packaging, products and equipment alternatives, and
''' a list of UnitProps blocks. Each wrapper creates its list up front, so a new wrapper starts with
''' an empty list rather than Nothing. Code reading a project goes from ProjectFile to a wrapper and
''' then to that wrapper's list.
''' </summary>
Public Class ProcessProps
    'properties for the process properties form - populated with the loading of the project file
    Public Property ProcessName As String = "Process 1"
    Public Property ProdName As String = "Product 1"

    ''' <summary>
    ''' These defaults give a new process nonzero starting values, unlike the cost, FTE and utility
    ''' fields further down, which start at zero.
    ''' </summary>
    Public Property AnnualVolume As Double = 100
    Public Property LaborRate As Double = 25
    Public Property KWHrCost As Double = 0.25
    Public Property ProcessThroughput As Double = 1

    Public Property IndirectLaborFTE As Double = 0
    Public Property IndirectLaborRate As Double = 0

    Public Property EquipmentCost As Double = 0

    Public Property UtilitiesMaintenance As Double = 0
    Public Property UtilitiesLaborFTE As Double = 0
    Public Property UtilitiesEnergy As Double = 0
    Public Property UtilitiesFootprint As Double = 0

    Public Property QualityCompliance As Double = 0

    Public Property FacilityWhole As Double = 0
    Public Property FacilityOverheadPercent As Double = 0
    Public Property FacilityRent As Double = 0

    Public Property OtherInvestment As Double = 0

    ''' <summary>
    ''' These are two separate flags and nothing here links them. The defaults start with FootSingle
    ''' on and FootBlock off, so code that needs exactly one of them set must keep them in step
    ''' itself.
    ''' </summary>
    Public Property FootSingle As Boolean = True
    Public Property FootBlock As Boolean = False

    Public Property StartupScheduledHours As Double = 0
    Public Property StartupShutdownHours As Double = 0
    Public Property MaterialLossPercent As Double = 0
    Public Property CleaningCost As Double = 0
    Public Property SUSDCrewSize As Double = 0
    ''' <summary>
    ''' These are Integers, unlike the Double fields around them, so a fractional shift count or
    ''' number of days cannot be stored.
    ''' </summary>
    Public Property NumberOfShifts As Integer = 1
    Public Property WorkingDays As Integer = 200
    Public Property PercentYield As Double = 75

    Public Property BlockLeftText As String = "Temperature Out"
    Public Property BlockRightText As String = "Temperature In"
    Public Property BlockFirstLine As String = "Name"
    Public Property BlockSecondLine As String = "Operation"
    Public Property BlockArrowText As String = "Both"

    ''' <summary>
    ''' The four PL items are numbered parallel properties rather than a list. Item N's name, fixed
    ''' value and variable value share the same number, and the names default to empty strings.
    ''' </summary>
    Public Property PLItem1Name As String = ""
    Public Property PLItem2Name As String = ""
    Public Property PLItem3Name As String = ""
    Public Property PLItem4Name As String = ""

    Public Property PLItem1Fixed As Double = 0
    Public Property PLItem2Fixed As Double = 0
    Public Property PLItem3Fixed As Double = 0
    Public Property PLItem4Fixed As Double = 0
    Public Property PLItem1Var As Double = 0
    Public Property PLItem2Var As Double = 0
    Public Property PLItem3Var As Double = 0
    Public Property PLItem4Var As Double = 0

End Class

Public Class IngredientProps
    ''' <summary>
    ''' The list is created with New, so a fresh IngredientProps already has an empty list to add
    ''' to; the same holds for the other wrapper classes.
    ''' </summary>
    Public Property IngredientLine As New List(Of IngredientLine)
End Class

Public Class IngredientLine
    Public Property IngredientName As String
    Public Property IngredientNumber As String
    Public Property IngredientPercent As Double
    Public Property IngredientCost As Double
    Public Property IngredientComment As String
End Class

Public Class PackagingProps
    Public Property PackagingLines As New List(Of PackagingLine)
End Class

Public Class PackagingLine
    Public Property PackagingName As String
    Public Property PackagingNumber As String
    Public Property PackagingCost As Double
    Public Property PackagingUsage As Double
    Public Property PackagingComment As String
End Class

Public Class EquipmentAltProps
    Public Property EquipmentAltLine As New List(Of EquipmentAltLine)
End Class

Public Class EquipmentAltLine
    ''' <summary>
    ''' Every field here is a String defaulting to an empty string, including Cost, Maint, Capacity
    ''' and the other figures. Numeric use therefore needs parsing, and an empty value has to be
    ''' allowed for.
    ''' </summary>
    Public Property Block As String = ""
    Public Property Make As String = ""
    Public Property Model As String = ""
    Public Property Type As String = ""
    Public Property Image As String = ""
    Public Property Cost As String = ""
    Public Property Maint As String = ""
    Public Property Labor As String = ""
    Public Property Energy As String = ""
    Public Property Footprint As String = ""
    Public Property Capacity As String = ""
End Class

Public Class ProductProps
    Public Property ProductLines As New List(Of ProductLine)
End Class

Public Class ProductLine
    Public Property ProductName As String
    Public Property ProductNumber As String
    Public Property Percent As Double
    Public Property Value As Double
    Public Property Comment As String
End Class

Public Class ProjectFile
    'the properties that hold the process information
    Public Property Process As ProcessProps
    Public Property Ingredients As IngredientProps
    Public Property Packaging As PackagingProps
    Public Property ProductMatrix As ProductProps
    Public Property Blocks As List(Of UnitProps)
    Public Property EquipmentAlts As EquipmentAltProps
End Class
