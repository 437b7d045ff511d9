''' <summary>
''' Holds program-wide mutable state shared across modules: income-statement totals and margins that
''' start at zero, expense items grouped under category names, TEA sensitivity scenarios, and the
''' licensed user name, which the license check fills in.
''' </summary>
Public Module GlobalVariables

    ' Set OpenAI Information
    Public Const OPENAIAPIKEY As String =
"YOUR_OPENAI_API_KEY"

    ' Income Statement
    Public Revenue As Double = 0
    Public COGS As Double = 0
    Public GrossProfit As Double = 0
    Public GrossMargin As Double = 0
    Public CategoryExpenses As New Dictionary(Of String, List(Of ExpenseItem))
    Public OperatingExpenses As Double = 0
    Public Depreciation As Double = 0
    Public OtherInvestment As Double = 0
    Public OperatingProfit As Double = 0
    Public OperatingMargin As Double = 0

    ' TEA Sensitivity Testing
    Public Scenarios As New List(Of TEAScenario)

    'Name on License
    Public LicenseUserName As String = ""

End Module
