' Holds one scenario's economic inputs and recomputes operating profit, ROI and payback from them
' on every read.
Imports Newtonsoft.Json

Public Class TEAScenario
    ''' <summary>
    ''' Each new instance gets its own GUID string as ID.
    ''' </summary>
    Public Property ID As String = Guid.NewGuid().ToString()
    Public Property Name As String = ""
    Public Property SourceForm As String = ""
    Public Property Description As String = ""

    ' Economic Metrics
    Public Property Revenue As Double = 0
    Public Property COGS As Double = 0
    Public Property OPEX As Double = 0
    Public Property Depreciation As Double = 0
    Public Property EquipmentInvestment As Double = 0
    Public Property OtherInvestment As Double = 0

    ' Additional Fields
    Public Property DateCreated As DateTime = Now


    ' Calculated Properties
    Public ReadOnly Property OperatingProfit As Double
        Get
            Return Revenue - COGS - OPEX - Depreciation
        End Get
    End Property

    Public ReadOnly Property ROI As Double
        Get
            If (EquipmentInvestment + OtherInvestment) > 0 Then
                ' ROI is a percent of total investment, so profit 20 on investment 100 gives 20.
                Return (OperatingProfit / (EquipmentInvestment + OtherInvestment)) * 100
            End If
            ' Zero or negative investment returns 0, avoiding division by zero.
            Return 0
        End Get
    End Property

    Public ReadOnly Property Payback As Double
        Get
            If OperatingProfit > 0 Then
                ' Depreciation is added back, so investment 100, profit 20 and depreciation 5 give
                ' 4.
                Return (EquipmentInvestment + OtherInvestment) / (OperatingProfit + Depreciation)
            End If
            ' No profit means no payback, reported as infinity.
            Return Double.PositiveInfinity
        End Get
    End Property


End Class
