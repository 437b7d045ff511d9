''' <summary>
''' Checks ROI and payback on a scenario. The four costs leave 200 of 1,000 revenue against 1,000
''' invested, and the test expects ROI 20 and payback 4.
''' </summary>
Public Class ScenarioTests

    <Fact>
    Public Sub RoiAndPaybackFollowProfitAndInvestment()
        Dim s As New TEAScenario With {.Revenue = 1000, .COGS = 600, .OPEX = 150, .Depreciation = 50,
                                       .EquipmentInvestment = 800, .OtherInvestment = 200}
        Assert.Equal(20, s.ROI, 6)
        Assert.Equal(4, s.Payback, 6)

        s.EquipmentInvestment = 0 : s.OtherInvestment = 0
        ' Zero investment must give an ROI of 0 rather than fail.
        Assert.Equal(0, s.ROI)

        ' Costs of 900 + 150 + 50 exceed the revenue, so payback is infinite.
        s.COGS = 900
        Assert.Equal(Double.PositiveInfinity, s.Payback)
    End Sub
End Class
